' Loads and saves the cashier journal settings held in table S_CNDBSet, using three drop-downs and
' twelve checkboxes. On load, loadInfo copies the first row of the table into the form's fields
' and then sets the controls from those fields. On OK, the controls are read back into the same
' fields, every row is deleted, one row is inserted, and Fun.loadDBSet runs before the form
' closes. The fields are the only state shared between the two paths.
Imports CommonClass.ModCommon

Public Class FrmCNDBSet
    ''' <summary>
    ''' Each field starts at 0, and the controls show those values when the table has no row. The
    ''' first three fields hold drop-down indexes and the rest hold checkbox flags.
    ''' </summary>
    Dim _Fcnbhlx As Integer = 0   '日记账出纳编号类型
    Dim _Fcnpzlx As Integer = 0   '日记账凭证类型
    Dim _Fyhdzd As Integer = 0   '银行对账单方向
    Dim _Fzhtsjz As Integer = 0   '是否所有帐户同时结帐
    Dim _Fwldwlx As Integer = 0 '往来单位类型
    Dim _Fpzh As Integer = 0  '凭证号
    Dim _Fcnbh As Integer = 0  '出纳编号
    Dim _Fjsfs As Integer = 0  '结算方式
    Dim _Fjsh As Integer = 0  '结算号
    Dim _Fzy As Integer = 0  '摘要
    Dim _Fbm As Integer = 0  '部门
    Dim _Ffkr As Integer = 0  '报销/付款人
    Dim _Fwldw As Integer = 0  '往来单位
    Dim _Fhsxm As Integer = 0  '核算项目
    Dim _FcnbhAuto As Integer = 0  '出纳编号自动增加

    ''' <summary>
    ''' Closes without writing anything, so the stored row is left as it was.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim strSQL As String = ""
            ' Deleting every row before the insert keeps the table at one row, which is all that
            ' loadInfo reads. The insert runs only if this delete succeeds.
            strSQL = "Delete from S_CNDBSet"
            If ExecuteQuerys(strSQL, ConnType.DATA, True) Then
                ' Indexes are stored as they are. loadInfo maps 0 back to index 0 and any other
                ' value to 1, so a stored 1 returns as 1, and an empty selection (-1) also returns
                ' as 1.
                _Fcnbhlx = cbcnbh.SelectedIndex
                _Fcnpzlx = cbpz.SelectedIndex
                _Fyhdzd = cbyhdzd.SelectedIndex
                ' Each tick is stored through Fun.sNes and read back through Not Fun.bNes, so
                ' together these two helpers decide how a checkbox round-trips.
                _Fzhtsjz = Fun.sNes(ckbzhtsgz.Checked)
                _Fwldwlx = Fun.sNes(ckbwldwlx.Checked)
                _Fpzh = Fun.sNes(ckbpzh.Checked)
                _Fcnbh = Fun.sNes(ckbcnbh.Checked)
                _Fjsfs = Fun.sNes(ckbjsfs.Checked)
                _Fjsh = Fun.sNes(ckbjsh.Checked)
                _Fzy = Fun.sNes(ckbzy.Checked)
                _Fbm = Fun.sNes(ckbbm.Checked)
                _Ffkr = Fun.sNes(ckbfkr.Checked)
                _Fwldw = Fun.sNes(ckbwldw.Checked)
                _Fhsxm = Fun.sNes(ckbhsxm.Checked)
                _FcnbhAuto = Fun.sNes(ckbcnbhAuto.Checked)

                ' The column list and the value list must stay in the same order. Every value is
                ' an Integer field joined in as digits.
                strSQL = "Insert into S_CNDBSet(Fcnbhlx,Fcnpzlx,Fyhdzd,Fzhtsjz," & _
                "Fwldwlx,Fpzh,Fcnbh,Fjsfs,Fjsh,Fzy,Fbm,Ffkr,Fwldw,Fhsxm,FcnbhAuto) values (" & _
                _Fcnbhlx & "," & _Fcnpzlx & "," & _Fyhdzd & "," & _Fzhtsjz & "," & _
                _Fwldwlx & "," & _Fpzh & "," & _Fcnbh & "," & _Fjsfs & "," & _Fjsh & "," & _Fzy & "," & _
                _Fbm & "," & _Ffkr & "," & _Fwldw & "," & _Fhsxm & "," & _FcnbhAuto & ")"
                If Not ExecuteQuerys(strSQL, ConnType.DATA, True) Then
                    ' Returning here skips the reload and the close, so the form stays open.
                    MessageBox.Show("系统设置失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            Else
                MessageBox.Show("系统设置失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' This reload runs only after the delete and the insert both succeeded.
            Fun.loadDBSet()
            Me.Close()
        Catch ex As Exception
            ' Any exception is logged in full and then reported under code CN00120, and the form
            ' is not closed.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub FrmCNDBSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadInfo()
    End Sub
    Private Sub loadInfo()
        Try
            Dim strSQL As String = ""
            Dim dsDBSet As DataTable = Nothing
            strSQL = "Select * from S_CNDBSet"
            ' Only row 0 is used. With no rows, the fields keep their current values, which are 0
            ' on a fresh form.
            dsDBSet = SelectRecord(strSQL, ConnType.DATA, True).Tables(0)
            If Not dsDBSet Is Nothing Then
                If dsDBSet.Rows.Count > 0 Then
                    _Fcnbhlx = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fcnbhlx")))
                    _Fcnpzlx = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fcnpzlx")))
                    _Fyhdzd = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fyhdzd")))
                    _Fzhtsjz = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fzhtsjz")))
                    _Fwldwlx = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fwldwlx")))
                    _Fpzh = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fpzh")))
                    _Fcnbh = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fcnbh")))
                    _Fjsfs = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fjsfs")))
                    _Fjsh = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fjsh")))
                    _Fzy = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fzy")))
                    _Fbm = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fbm")))
                    _Ffkr = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Ffkr")))
                    _Fwldw = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fwldw")))
                    _Fhsxm = CInt(Fun.vNes(dsDBSet.Rows(0).Item("Fhsxm")))
                    _FcnbhAuto = CInt(Fun.vNes(dsDBSet.Rows(0).Item("FcnbhAuto")))
                End If
            End If
            ' Only two entries are ever selected here, so any nonzero stored value selects the
            ' second one.
            If _Fcnbhlx = 0 Then
                cbcnbh.SelectedIndex = 0
            Else
                cbcnbh.SelectedIndex = 1
            End If
            If (_Fcnpzlx = 0) Then
                cbpz.SelectedIndex = 0
            Else
                cbpz.SelectedIndex = 1
            End If
            If _Fyhdzd = 0 Then
                cbyhdzd.SelectedIndex = 0
            Else
                cbyhdzd.SelectedIndex = 1
            End If
            ' Each box shows the negation of Fun.bNes on its stored value, which pairs with
            ' Fun.sNes in btnOK_Click.
            ckbzhtsgz.Checked = Not Fun.bNes(_Fzhtsjz)
            ckbwldwlx.Checked = Not Fun.bNes(_Fwldwlx)
            ckbpzh.Checked = Not Fun.bNes(_Fpzh)
            ckbcnbh.Checked = Not Fun.bNes(_Fcnbh)
            ckbjsfs.Checked = Not Fun.bNes(_Fjsfs)
            ckbjsh.Checked = Not Fun.bNes(_Fjsh)
            ckbzy.Checked = Not Fun.bNes(_Fzy)
            ckbbm.Checked = Not Fun.bNes(_Fbm)
            ckbfkr.Checked = Not Fun.bNes(_Ffkr)
            ckbwldw.Checked = Not Fun.bNes(_Fwldw)
            ckbhsxm.Checked = Not Fun.bNes(_Fhsxm)
            ckbcnbhAuto.Checked = Not Fun.bNes(_FcnbhAuto)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
