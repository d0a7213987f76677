' Adds a new settlement method name to S_CNSettlement or renames an existing one. The caller sets
' mUpdate and mFID before showing the form. In edit mode, Load fills the text box from the row
' with that FID. OK rejects an empty name or any name already stored, then runs an UPDATE or an
' INSERT. It sets DialogResult to OK only when ExecuteQuerys reports success.
Imports CommonClass

Public Class FrmCNSettlementEdit
    ''' <summary>
    ''' The default of -1 means no record, and it is read only when mUpdate is True.
    ''' </summary>
    Private _mFID As Integer = -1
    Private _mUpdate As Boolean = False

    Public Property mFID() As Integer
        Get
            Return _mFID
        End Get
        Set(ByVal value As Integer)
            _mFID = value
        End Set
    End Property

    Public Property mUpdate() As Boolean
        Get
            Return _mUpdate
        End Get
        Set(ByVal value As Boolean)
            _mUpdate = value
        End Set
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If txtName.Text.Trim = "" Then
                MessageBox.Show("请输入结算方式。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtName.Focus()
                Exit Sub
            End If

            Dim strTemp As String = ""
            Dim dtResultTemp As DataTable = Nothing

            ' The name is matched against the trimmed input, and any matching row stops the save,
            ' including the row being edited.
            strTemp = "Select * from S_CNSettlement where FSettlement='" & CheckSQL(txtName.Text.Trim) & "'"

            dtResultTemp = ModCommon.SelectRecord(strTemp, ModCommon.ConnType.DATA, True).Tables(0)

            If IsNothing(dtResultTemp) = True Then Exit Sub

            If dtResultTemp.Rows.Count > 0 Then
                MessageBox.Show("存在相同的结算方式，请重新输入。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Exit Sub
            End If

            ' When mUpdate is True, only the row with mFID is renamed; otherwise a new row is
            ' inserted with just the name.
            If mUpdate = True Then
                strTemp = "Update S_CNSettlement set FSettlement='" & CheckSQL(txtName.Text.Trim) & "' where FID=" & mFID & ""
            Else
                strTemp = "Insert into S_CNSettlement(FSettlement) values ('" & CheckSQL(txtName.Text.Trim) & "')"
            End If

            ' On a False result the dialog stays open without an OK result, so the user can retry
            ' or close it.
            If ModCommon.ExecuteQuerys(strTemp, ModCommon.ConnType.DATA, True) = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString())
            Call MsgShow(ex, "CNS001", "", "")
        End Try
    End Sub

    Private Sub FrmCNSettlementEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If mUpdate = True Then

                Dim strTemp As String = ""
                Dim dtResultTemp As DataTable = Nothing

                ' If no row has this FID, the text box stays empty and a later OK runs the UPDATE
                ' against that same FID.
                strTemp = "Select * from S_CNSettlement where FID=" & mFID & ""

                dtResultTemp = ModCommon.SelectRecord(strTemp, ModCommon.ConnType.DATA, True).Tables(0)

                If IsNothing(dtResultTemp) = True Then Exit Sub

                If dtResultTemp.Rows.Count > 0 Then
                    txtName.Text = Fun.Nes(dtResultTemp.Rows(0).Item("FSettlement"))

                End If
            End If

        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString())
            Call MsgShow(ex, "CNS002", "", "")
        End Try
    End Sub
End Class
