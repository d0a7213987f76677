' Lets the user add or edit one row of the S_BillDrawer table through a dialog whose mode is fixed
' by the constructor's type string ("add" or "update") and row ID. The caller must assign the
' parent list form through _frmDrawer before the form loads. In update mode, the Load handler
' copies the parent's selected grid row into the text boxes. Clicking OK checks the code and name,
' rejects a duplicate code-and-name pair, and runs an insert or update. It then records a success
' or failure log entry, asks the parent to reload its list and closes.
Imports Microsoft.VisualBasic
Imports CommonClass.ModCommon
Imports System.Math
Imports System.Drawing.Printing


Public Class FrmNewBillDrawer

    ''' <summary>
    ''' Mode string compared against "add" and "update"; any other value makes OK skip both writes
    ''' yet still refresh the parent and close.
    ''' </summary>
    Private dtype As String
    ''' <summary>
    ''' Database ID of the edited row, used to exclude that row from the duplicate check and as the
    ''' update's WHERE key.
    ''' </summary>
    Private selectID As Integer
    ''' <summary>
    ''' Exposed as Object, but the setter casts to FrmBasicDef, so assigning any other type throws
    ''' InvalidCastException.
    ''' </summary>
    Public Property _frmDrawer() As Object
        Get
            Return Drawer
        End Get
        Set(ByVal Val As Object)
            Drawer = CType(Val, FrmBasicDef)
        End Set
    End Property
    Private Drawer As FrmBasicDef
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try


            If Me.txtNumber.Text.Trim = "" Then
                MessageBox.Show("请输入代码。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtNumber.Focus()
                Exit Sub
            End If
            If Me.txtName.Text.Trim = "" Then
                MessageBox.Show("请输入名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtName.Focus()
                Exit Sub
            End If
            Dim strSql As String
            ' A duplicate means both code and name match an existing row; a row with the same code
            ' but a different name passes.
            strSql = "select * from S_BillDrawer where FNumber='" + CheckSQL(txtNumber.Text.Trim()) + "' And UserName='" + CheckSQL(txtName.Text.Trim()) + "'"
            If dtype = "update" Then
                ' Excludes the edited row itself, so saving ID 7 with its unchanged code and name
                ' finds zero rows instead of one.
                strSql += " And ID<>" & selectID
            End If
            Dim tmpDs As DataSet
            tmpDs = SelectRecord(strSql, CType(0, ConnType), True)
            ' A Nothing result aborts the save silently, with no message or log entry.
            If tmpDs Is Nothing Then Exit Sub
            If tmpDs.Tables(0).Rows.Count > 0 Then
                MessageBox.Show("存在相同的供应商信息。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Each field is trimmed and passed through CheckSQL before being embedded in the
            ' statement text.
            If dtype = "add" Then
                strSql = "insert into S_BillDrawer(FNumber,LinkMan,FTel,FDec,UserName,UserAccount,UserAddress,UserBank,Province,City,District) values ('" + _
                CheckSQL(txtNumber.Text.Trim()) + "','" + _
                CheckSQL(txtlinkman.Text.Trim()) + "','" + CheckSQL(txtTel.Text.Trim()) + "','" + _
                CheckSQL(txtDec.Text.Trim()) + "','" + _
                CheckSQL(txtName.Text.Trim()) + "','" + _
                CheckSQL(txtAccount.Text.Trim()) + "','" + _
                CheckSQL(txtAddress.Text.Trim()) + "','" + _
                CheckSQL(txtBank.Text.Trim()) + "','" + _
                CheckSQL(txtProvince.Text.Trim()) + "','" + _
                CheckSQL(txtCity.Text.Trim()) + "','" + _
                CheckSQL(txtDistrict.Text.Trim()) + "')"
                ' A failed insert returns without closing, so the dialog stays open with the
                ' entered values.
                If Not ExecuteQuerys(strSql, CType(0, ConnType), False) Then
                    MessageBox.Show("添加供应商信息失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Save_Logs(LogMsgType.BaseAddBillDrawer, eStatusType.Failure)
                    Exit Sub
                End If
                Save_Logs(LogMsgType.BaseAddBillDrawer, eStatusType.Success)

            ElseIf dtype = "update" Then
                strSql = "update S_BillDrawer set FNumber='" + CheckSQL(txtNumber.Text.Trim()) + _
                "',LinkMan='" + _
                CheckSQL(txtlinkman.Text.Trim()) + "',FTel='" + _
                CheckSQL(txtTel.Text.Trim()) + "',FDec='" + _
                CheckSQL(txtDec.Text.Trim()) + "',UserName='" + _
                CheckSQL(txtName.Text.Trim()) + "',UserAccount='" + _
                CheckSQL(txtAccount.Text.Trim()) + "',UserAddress='" + _
                CheckSQL(txtAddress.Text.Trim()) + "',UserBank='" + _
                CheckSQL(txtBank.Text.Trim()) + "',Province='" + _
                CheckSQL(txtProvince.Text.Trim()) + "',City='" + _
                CheckSQL(txtCity.Text.Trim()) + "',District='" + _
                CheckSQL(txtDistrict.Text.Trim()) + "'" + _
                " where ID=" & selectID
                If Not ExecuteQuerys(strSql, CType(0, ConnType), False) Then
                    MessageBox.Show("修改供应商信息失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Save_Logs(LogMsgType.BaseModBillDrawer, eStatusType.Failure)
                    Exit Sub
                End If
                Save_Logs(LogMsgType.BaseModBillDrawer, eStatusType.Success)

            End If
            ' Reloads the parent's S_BillDrawer list so the new or changed row appears; skipped
            ' when no parent was assigned.
            If Not Drawer Is Nothing Then Drawer.LoadSubItemsInfo("S_BillDrawer")
            Me.Close()
        Catch ee As Exception
            WriteErrorLogs(ee.ToString)
            MsgShow(ee, "75004", "", "")
            ' Any mode other than "update" is logged as a failed add.
            If dtype = "update" Then
                Save_Logs(LogMsgType.BaseModBillDrawer, eStatusType.Failure)
            Else
                Save_Logs(LogMsgType.BaseAddBillDrawer, eStatusType.Failure)
            End If
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' tID defaults to 0 and is used only by the update-mode paths.
    ''' </summary>
    Public Sub New(ByVal type As String, Optional ByVal tID As Integer = 0)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        dtype = type
        selectID = tID
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = GetIcon()
    End Sub

    Private Sub FrmNewBillDrawer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If dtype = "update" Then
                ' Without a parent the fields stay empty, so OK would then stop at the empty-code
                ' check.
                If Drawer Is Nothing Then Exit Sub
                Me.Text = "供应商 - 修改"
                ' Only the first selected row is copied; cells 1 to 11 must follow the parent
                ' grid's column order, and cell 0 is not read.
                For i As Integer = 0 To Drawer.dgvInfo.Rows.Count - 1
                    If Drawer.dgvInfo.Rows(i).Selected = True Then
                        Me.txtNumber.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(1).Value)
                        Me.txtName.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(2).Value)
                        Me.txtAccount.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(3).Value)
                        Me.txtBank.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(4).Value)
                        Me.txtlinkman.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(5).Value)
                        Me.txtTel.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(6).Value)
                        Me.txtProvince.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(7).Value)
                        Me.txtCity.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(8).Value)
                        Me.txtDistrict.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(9).Value)
                        Me.txtAddress.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(10).Value)
                        Me.txtDec.Text = Nes(Drawer.dgvInfo.Rows(i).Cells(11).Value)
                        Exit For
                    End If

                Next

            End If
        Catch ee As Exception
            WriteErrorLogs(ee.ToString)
            MsgShow(ee, "75005", "", "")
        End Try
    End Sub


End Class
