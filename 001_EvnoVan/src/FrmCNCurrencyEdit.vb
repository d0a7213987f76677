' Runs a dialog that adds or edits one currency row in S_CNCurrency. Before showing it, the caller
' sets mFID and mUpdate. When mUpdate is True, Load fills the text boxes from the row with that
' FID and remembers its name. btnOK_Click then validates the input, checks the name is unique, and
' runs an UPDATE or INSERT, setting DialogResult to OK only when the query succeeds. Both handlers
' log any exception and show it with their own code.
Imports CommonClass.ModCommon

Public Class FrmCNCurrencyEdit
    Private _mFID As Integer = -1
    Private _mUpdate As Boolean = False
    ''' <summary>
    ''' Holds the name loaded in edit mode. In add mode it stays empty, and a blank name is rejected
    ''' first, so the duplicate check always runs for new rows.
    ''' </summary>
    Private _mCurrencyName As String = ""

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Property mFID() As Integer
        Get
            Return _mFID
        End Get
        Set(ByVal value As Integer)
            _mFID = value
        End Set
    End Property
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Property mUpdate() As Boolean
        Get
            Return _mUpdate
        End Get
        Set(ByVal value As Boolean)
            _mUpdate = value
        End Set
    End Property

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim mName As String = Me.txtName.Text.Trim
            Dim mChSign As String = Me.txtChSign.Text.Trim
            Dim mEnSign As String = Me.txtEnSign.Text.Trim
            Dim mExchange As Double
            If mName = "" Then
                MessageBox.Show("币别名称不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtName.Focus()
                Return
            End If
            If Me.txtExchange.Text.Trim = "" OrElse Convert.ToDouble(Me.txtExchange.Text.Trim) = 0 Then
                MessageBox.Show("记账汇率不能为零。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtExchange.Focus()
                Return
            End If
            mExchange = Convert.ToDouble(Me.txtExchange.Text.Trim)
            If mChSign = "" Then
                MessageBox.Show("中文符号不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtChSign.Focus()
                Return
            End If

            Dim mStrSQL As String = ""
            Dim BalRt As System.Data.DataTable = Nothing
            ' The lookup runs only when the name differs from the loaded one. For example, editing
            ' a row named "USD" without renaming it skips the query, so the row is not reported as
            ' a duplicate of itself.
            If _mCurrencyName <> mName Then
                mStrSQL = "Select * from S_CNCurrency where FCurrency='" & CheckSQL(mName) & "'"
                BalRt = SelectRecord(mStrSQL, ConnType.DATA, True).Tables(0)
                If Not BalRt Is Nothing Then
                    If BalRt.Rows.Count > 0 Then
                        MessageBox.Show("存在相同的币别名称,请重新输入。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                End If
            End If

            If mUpdate Then
                ' The update targets the row whose FID was set by the caller. Only text fields
                ' pass through CheckSQL; the rate and FID are concatenated as numbers.
                mStrSQL = "Update S_CNCurrency Set FCurrency='" & CheckSQL(mName) & "',FExchange=" & mExchange & ",FChSign='" & CheckSQL(mChSign) & "',FEnSign='" & CheckSQL(mEnSign) & "' where FID=" & mFID & ""
            Else
                mStrSQL = "Insert into S_CNCurrency(FCurrency,FExchange,FChSign,FEnSign) values ('" & CheckSQL(mName) & "'," & mExchange & ",'" & CheckSQL(mChSign) & "','" & CheckSQL(mEnSign) & "')"
            End If
            ' If ExecuteQuerys returns False, DialogResult is left unset and the dialog stays open
            ' with the entered values.
            If ExecuteQuerys(mStrSQL, ConnType.DATA, True) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNC006", "", "")
        End Try
    End Sub
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub FrmCNCurrencyEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If _mUpdate Then
                Dim mStrSQL As String = "Select * from S_CNCurrency where FID=" & mFID & ""
                Dim mData As System.Data.DataTable = Nothing
                mData = SelectRecord(mStrSQL, ConnType.DATA, True).Tables(0)
                ' If no row matches, the fields stay blank and _mCurrencyName stays empty, so a
                ' later save checks the name as if it were new.
                If mData Is Nothing Then Return
                If mData.Rows.Count <= 0 Then Return

                Me.txtName.Text = Nes(mData.Rows(0).Item("FCurrency"))
                Me.txtExchange.Text = Nes(mData.Rows(0).Item("FExchange"))
                Me.txtChSign.Text = Nes(mData.Rows(0).Item("FChSign"))
                Me.txtEnSign.Text = Nes(mData.Rows(0).Item("FEnSign"))
                ' Taken after the text box is set, so it holds the same Nes-converted value that
                ' btnOK_Click compares against the trimmed input.
                _mCurrencyName = Me.txtName.Text
                Me.Text = "币别 - 修改"
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNC007", "", "")
        End Try
    End Sub

    Private Sub txtExchange_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtExchange.TextChanged
        LimitTextBox_Num(Me.txtExchange, False)
    End Sub
End Class
