' Add-or-edit dialog for one row of S_CNBankInfo. The caller sets mUpdate and mBankID, and
' optionally mCNBankInfo, before the form loads. In edit mode, Load copies the row into the text
' boxes and keeps its account number in _PublicAcctNum. OK checks the required fields and rejects
' an account number another row already holds. It then runs an UPDATE by FID or an INSERT,
' refreshes the owning list form, and either closes with OK or, when cbContinue is checked, stays
' open in add mode.
Imports CommonClass.ModCommon
Public Class FrmCNBankInfoEdit
    ''' <summary>
    ''' -1 means no row is selected. In edit mode this is the FID that both the load query and the
    ''' update statement filter on.
    ''' </summary>
    Property mBankID As Integer = -1 '银行编号
    Property mUpdate As Boolean = False '更新
    ''' <summary>
    ''' Optional owning list form. When it is set, its loadInfo runs after each successful save.
    ''' </summary>
    Property mCNBankInfo As FrmCNBankInfo = Nothing
    ''' <summary>
    ''' Account number as loaded in edit mode. The duplicate check is skipped when the entered
    ''' account still equals it, so an edited record does not match itself.
    ''' </summary>
    Dim _PublicAcctNum As String = ""

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Try
            Dim mFCompany As String = txtCompanyName.Text.Trim()
            Dim mFBank As String = txtBank.Text.Trim()
            Dim mFBankAcct As String = txtAcctNum.Text.Trim()
            Dim mFProvince As String = txtProvince.Text.Trim()
            Dim mFCity As String = txtCity.Text.Trim()
            Dim stquery As String = "" '查询语句
            Dim TBM As DataTable = Nothing

            If mFCompany = "" Then '判空
                MessageBox.Show("公司名称不能为空，请重新输入。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            If mFBank = "" Then '判空
                MessageBox.Show("开户银行不能为空，请重新输入。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            If mFBankAcct = "" Then '判空
                MessageBox.Show("银行账号不能为空，请重新输入。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            '2014-08-26 增加判读条件 修改状态下且银行账号没有修改 则不判断
            If _PublicAcctNum <> mFBankAcct Then
                stquery = "Select * from S_CNBankInfo where FBankAcct='" & CheckSQL(mFBankAcct) & "'"
                TBM = SelectRecord(stquery, ConnType.DATA, True).Tables(0)
                ' A Nothing table ends the click with no message and no save.
                If TBM Is Nothing Then Return
                If TBM.Rows.Count > 0 Then
                    MessageBox.Show("存在相同的银行账号,请重新输入。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If
            ' Edit mode overwrites all five columns of the row whose FID is mBankID.
            If mUpdate = True Then
                stquery = "Update S_CNBankInfo set FBank='" & CheckSQL(mFBank) & "',FCompany='" & CheckSQL(mFCompany) & "',FBankAcct='" & CheckSQL(mFBankAcct) & "',FProvince='" & CheckSQL(mFProvince) & "',FCity='" & CheckSQL(mFCity) & "' where FID=" & mBankID & ""
            Else
                stquery = "Insert into S_CNBankInfo(FBank,FCompany,FBankAcct,FProvince,FCity) values ('" & CheckSQL(mFBank) & "','" & CheckSQL(mFCompany) & "','" & CheckSQL(mFBankAcct) & "','" & CheckSQL(mFProvince) & "','" & CheckSQL(mFCity) & "')"
            End If

            ' On failure nothing is cleared, so the entries stay in place for another try.
            If ExecuteQuerys(stquery, ConnType.DATA, True) = True Then
                txtAcctNum.Text = ""
                txtBank.Text = ""
                txtCity.Text = ""
                txtCompanyName.Text = ""
                txtProvince.Text = ""
                If mCNBankInfo IsNot Nothing Then mCNBankInfo.loadInfo()
                ' With ShowDialog, setting DialogResult closes the form and returns OK to the
                ' caller.
                If cbContinue.Checked = False Then DialogResult = Windows.Forms.DialogResult.OK
                If cbContinue.Checked = True Then
                    ' The next entry in the open form is added as a new record.
                    mUpdate = False
                    mBankID = -1
                    _PublicAcctNum = ""
                End If
            End If

        Catch ex As Exception
            ' Both handlers log the full exception and show it under the same code.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub FrmCNBankInfoEdit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            If mUpdate = True Then
                Dim TBM As DataTable
                Dim stqueue As String = "" '查询语句
                TBM = Nothing

                ' mBankID is an Integer, so it is appended directly without quoting.
                stqueue = "Select * from S_CNBankInfo where FID=" & mBankID & ""
                TBM = SelectRecord(stqueue, ConnType.DATA, True).Tables(0)
                If TBM Is Nothing Then Return
                ' If no row has that FID, the boxes stay empty and _PublicAcctNum keeps its
                ' initial value.
                If TBM.Rows.Count <= 0 Then Return
                txtAcctNum.Text = Fun.Nes(TBM.Rows(0)("FBankAcct"))
                txtCompanyName.Text = Fun.Nes(TBM.Rows(0)("FCompany"))
                txtBank.Text = Fun.Nes(TBM.Rows(0)("FBank"))
                txtProvince.Text = Fun.Nes(TBM.Rows(0)("FProvince"))
                txtCity.Text = Fun.Nes(TBM.Rows(0)("FCity"))
                '获取初始银行账号
                _PublicAcctNum = txtAcctNum.Text.Trim()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
