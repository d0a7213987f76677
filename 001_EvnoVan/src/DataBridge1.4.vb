' Supports a WinForms data-bridge form: it fits fonts to print areas, bulk-ticks or exports the
' rows in dsData, opens helper dialogs and builds reporting views in the connected database. The
' data grid dgData is bound through the currency manager cmData. Handlers that read the ticked
' F_Selected flags first call cmData.EndCurrentEdit so a pending checkbox edit is committed before
' the table is read. The font routines shrink a font by recursion and pass the result back through
' the shared fields _sf and _i. Each view handler builds one SQL batch, runs it through
' CreateViewK3 and then selects the new view in a combo box.
Imports CommonClass.ModCommon
Imports EvnoVan.Fun
Imports System.Data.SqlClient
Imports ADODB
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Data.OleDb
Imports EvnoVan.Classes

Partial Public Class DataBridge1
    Inherits System.Windows.Forms.Form

#Region "变量"
    ''' <summary>
    ''' Database kinds the form can connect to; members are numbered from zero by default.
    ''' </summary>
    Private Enum eDataBaseType
        Excel
        Access
        SQL
        Oracle
    End Enum
    ''' <summary>
    ''' Connection-type codes numbered from 1, so no member has the default value zero.
    ''' </summary>
    Private Enum sTypes
        OLEDB = 1
        SQL = 2
        ORACLE = 3
    End Enum
#End Region
#Region "设置字体"
    ''' <summary>
    ''' Shrinks _font by 0.1 pt per step until _value, measured with this form's Graphics, fits the
    ''' _len by _hei box with a 5-pixel margin. The recursive call's return value is ignored: the
    ''' innermost call leaves the fitting font in _sf, and each outer call then returns that same
    ''' _sf. Example: a 10 pt font whose text measures 120 wide in a 100-wide box is tried at 9.9,
    ''' 9.8 and so on, stopping at the first size where width + 5 &lt;= 100 and height + 5 &lt;
    ''' _hei.
    ''' </summary>
    Private Function setFont(ByVal _font As Font, ByVal _len As Integer, ByVal _hei As Integer, ByVal _value As String) As Font
        Try
            ' A trailing line feed would add an extra line to the measured height, so one is
            ' trimmed before measuring.
            If _value <> "" AndAlso _value.EndsWith(vbLf) = True Then
                _value = _value.Remove(_value.Length - 1)
            End If
            Dim g As System.Drawing.Graphics
            Dim f As SizeF
            g = CreateGraphics()
            f = g.MeasureString(_value, _font)
            g.Dispose()
            _i = _font.SizeInPoints
            ' The width may reach _len - 5 exactly, but the height must stay strictly below _hei -
            ' 5.
            If f.Width + 5 > _len Or f.Height + 5 >= _hei Then
                _i = _font.SizeInPoints
                _i = _i - 0.1
                _sf = New Font(_font.Name, _i, _font.Style)
                setFont(_sf, _len, _hei, _value)
            Else
                _sf = _font
            End If
            setFont = _sf
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89026")
            Return _font
        End Try
    End Function
#End Region
#Region "设置字体"
    ''' <summary>
    ''' Reduces the font of _outcontrol by 0.1 pt per step until the text of _control, reflowed by
    ''' ResetString to the width of _outcontrol, is no taller than _outcontrol. Like setFont, it
    ''' returns the font left in the shared field _sf by the deepest call.
    ''' </summary>
    Private Function setFontAutoFit(ByVal _font As Font, ByVal _outcontrol As Control, ByVal _control As RichTextBox) As Font
        Try
            Dim g As System.Drawing.Graphics
            Dim s As SizeF
            Dim str As String
            g = CreateGraphics()
            str = _control.Text.Trim
            _sf = _font
            str = ResetString(str, _outcontrol).Trim
            s = g.MeasureString(str, _sf)
            g.Dispose()
            If s.Height > _outcontrol.Height Then
                _i = _font.SizeInPoints
                _i = _i - 0.1
                _sf = New Font(_font.Name, _i, _font.Style)
                ' The smaller font is applied to the control before recursing, so ResetString
                ' reflows the text using the new size.
                _outcontrol.Font = _sf
                setFontAutoFit(_sf, _outcontrol, _control)
            End If
            setFontAutoFit = _sf
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89027")
            Return _font
        End Try
    End Function
#End Region
#Region "全选"
    ''' <summary>
    ''' Sets F_Selected to bool on every row of the first table in dsData. It does nothing when
    ''' dsData is Nothing.
    ''' </summary>
    Private Sub dgDataSelectAll(ByVal bool As Boolean)
        Dim dt As DataTable, dr As DataRow
        Try
            dt = Nothing
            If Not dsData Is Nothing Then
                dt = dsData.Tables(0)
            End If
            If dt Is Nothing Then Exit Sub
            ' Commits the grid's pending edit first, so a checkbox being edited cannot later
            ' overwrite the new value.
            cmData.EndCurrentEdit()
            cmData.Refresh()
            For i As Integer = 0 To dt.Rows.Count - 1
                dr = dt.Rows(i)
                dr.BeginEdit()
                dr("F_Selected") = bool
                dr.EndEdit()
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89025")
        End Try
    End Sub
#End Region
#Region "导入到打印"
    ''' <summary>
    ''' Passes a copy of the field-map table, so edits made in the insert dialog do not change the
    ''' grid's own data source.
    ''' </summary>
    Private Sub tsImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsImport.Click
        Try
            Dim dt As DataTable = dgFieldMap.DataSource
            Dim _dtCopy As DataTable = dt.Copy
            Dim frm As New DataBridgeDataInsert(_dtCopy, rcADO, cmData, dsTemplate)
            frm.NoteName = _NoteName
            frm.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region
#Region "筛选"
    Private Sub tsFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFilter.Click
        Try
            If dsData Is Nothing Then Exit Sub
            Dim dt As DataTable = dsData.Tables(0)
            Dim frm As New DataBridgeFilter(dt, Me)
            frm.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region
#Region "刷新打印数据"
    ''' <summary>
    ''' Opens a combo-box cell with a single click. Header cells (index -1) and read-only cells are
    ''' ignored.
    ''' </summary>
    Private Sub dgFieldMap_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFieldMap.CellClick
        Try
            If e.ColumnIndex < 0 OrElse e.RowIndex < 0 OrElse Me.dgFieldMap(e.ColumnIndex, e.RowIndex) Is Nothing OrElse dgFieldMap(e.ColumnIndex, e.RowIndex).ReadOnly = True Then
                Exit Sub
            End If
            Dim dataGridView As DataGridView = dgFieldMap

            Dim combo As DataGridViewComboBoxColumn = TryCast(dataGridView.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
            If combo IsNot Nothing Then
                ' BeginEdit creates the editing control; only after that can its drop-down be
                ' opened.
                dataGridView.BeginEdit(False)
                Dim comboBox As DataGridViewComboBoxEditingControl = TryCast(dataGridView.EditingControl, DataGridViewComboBoxEditingControl)
                If comboBox IsNot Nothing Then
                    comboBox.DroppedDown = True
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        LoadPrintData("")
    End Sub
#End Region
    ''' <summary>
    ''' Handling this event stops the DataGridView from showing its default error dialog for a bad
    ''' cell value.
    ''' </summary>
    Private Sub dgFieldMap_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgFieldMap.DataError
        Try

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the related-record form for the row that is current in cmData; LoadDataBridge must run
    ''' before the form is shown.
    ''' </summary>
    Private Sub tsEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEdit.Click
        Try
            Dim frm As New FrmRelate
            ' The current row is stored in the form-level drv and handed to the dialog as rDrs.
            drv = cmData.Current
            frm.RelateNoteID = NoteID
            frm.rDrs = drv
            frm.Text = _NoteName
            frm.tsContinsPrint.Visible = False
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.LoadDataBridge()
            frm.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Private Sub dgData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgData.DoubleClick
    End Sub
    Private Sub dgData_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgData.MouseUp
    End Sub
    ''' <summary>
    ''' Hit-tests the mouse position and, when the point is on a cell, makes that cell current and
    ''' highlights its whole row.
    ''' </summary>
    Private Sub GetOneCol(ByVal MyDataGrid As DataGrid, ByVal e As MouseEventArgs)
        Dim hti As DataGrid.HitTestInfo
        Try
            Dim ptMos As Point = New Point(e.X, e.Y)
            hti = MyDataGrid.HitTest(ptMos)
            If hti.Type = DataGrid.HitTestType.Cell Then
                MyDataGrid.CurrentCell = New DataGridCell(hti.Row, hti.Column)
                MyDataGrid.Select(hti.Row)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Exports only the ticked rows. The current table is copied, a clone with the same schema is
    ''' filled with rows whose F_Selected equals "True", and the result is handed to DataSet_Excel.
    ''' </summary>
    Private Sub tsExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExcel.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            If dgData.DataSource Is Nothing = False Then
                '离开当前格，表格中正在编辑的勾选写入数据
                If cmData.Count > 0 Then dgData.CurrentCell = New DataGridCell(dgData.CurrentCell.RowNumber, 0)
                cmData.EndCurrentEdit()
                Dim dt As DataTable, _dsData As DataSet, _dtCopy As DataTable
                _dsData = dsData
                ' Copy keeps the bound table and its rows untouched by the filtering below.
                dt = _dsData.Tables(0).Copy
                _dtCopy = dt.Clone
                For i As Integer = 0 To dt.Rows.Count - 1
                    ' The Boolean column value is compared with the string "True", so only rows
                    ' ticked as true are copied.
                    If dt.Rows(i).Item("F_Selected") = "True" Then
                        _dtCopy.Rows.Add(dt.Rows(i).ItemArray)
                    End If
                Next
                ' Drops the clone's last column before the export.
                _dtCopy.Columns.RemoveAt(dt.Columns.Count - 1)
                Dim _ds As New DataSet_Excel(_dtCopy, "")
                _ds.Save()
            Else
                MessageBox.Show("没有可引出的数据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "89030")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a payment-bill view over T_CAS_PaymentBill, with the bank, account and currency names
    ''' joined in by ID.
    ''' </summary>
    Private Sub tsEASPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEASPay.Click
        Try
            Dim sql As String = ""
            ' CREATE OR REPLACE redefines an existing view in one statement, so no separate drop
            ' is needed here.
            sql &= "Create or replace view V_EAS付款单 as " & _
                "SELECT a.FPAYEENAME as 收款人,a.FPayeeBank AS 收款银行,a.FPayeeAccountBank AS 收款账号,a.FActualPayAmount as 已付金额,a.FCAPITALAMOUNT AS 金额大写,a.FDESCRIPTION AS 用途,a.FBizDate as 付款日期,b.FNAME_L2 AS 付款银行,c.FBankAccountNumber AS 付款账号,d.FNAME_L2 AS 币别,a.FAccessoryAmt as 票据张数 " & _
                "FROM T_CAS_PaymentBill a inner join T_BD_Bank b on a.FPayerBankID=b.fid inner join T_BD_AccountBanks c on a.FPayerAccountBankID=c.fid inner join T_BD_Currency d on a.FCurrencyID=d.fid"
            ' When CreateViewK3 returns False the handler stops before changing the combo box or
            ' showing the message.
            If CreateViewK3(sql) = False Then Exit Sub
            ' Unlike the other view handlers, this one selects its view in cmbTableO rather than
            ' cmbTableS. FindString returns -1 when no item matches, which clears the selection.
            cmbTableO.SelectedIndex = cmbTableO.FindString("V_EAS付款单")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89032")
        End Try
    End Sub
    ''' <summary>
    ''' Builds two views. vpt_ChequeVolume finds the run of '*' in each cheque-number template
    ''' FPJRule, and PT支票进账单 uses it to write the cheque number into that run.
    ''' </summary>
    Private Sub tsMItemV1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV1.Click
        Try
            ' Each statement first drops the view if sysobjects lists it as a view (xtype 'V'), so
            ' running the handler again rebuilds the views.
            Dim sql As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='vpt_ChequeVolume') Drop View vpt_ChequeVolume;"
            ' CharStart is the position of the first '*'. ReplaceChar is a run of zeros whose
            ' length runs from the first '*' to the last one. Example: for FPJRule 'AB***C'
            ' (length 6), the first '*' is at 3 and the first '*' in the reversed text is at 2, so
            ' the length is 6 - 2 - 3 + 2 = 3 and ReplaceChar is '000'.
            sql &= _
                "CREATE VIEW dbo.vpt_ChequeVolume " & _
                "AS " & _
                "SELECT FBuyID, FBankName, FPayAccount, CHARINDEX('*', FPJRule) AS CharStart ,RIGHT('10000000000', LEN(FPJRule) - CHARINDEX('*', REVERSE(FPJRule)) - CHARINDEX('*', FPJRule) + 2) AS ReplaceChar, FPJRule FROM dbo.cn_Bill_ChequeVolume;"

            sql &= "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT支票进账单') Drop View PT支票进账单;"
            ' STUFF replaces the '*' run with the zero-padded cheque number cut to the run's
            ' length. Example: with CharStart 3, ReplaceChar '000' and FChequeNumber '45',
            ' RIGHT('00045', 3) gives '045', so 'AB***C' becomes 'AB045C'.
            sql &= _
                "CREATE VIEW dbo.PT支票进账单 " & _
                "AS " & _
                "Select FPayName As 出票人名称,FBankName As 付款人开户行名称,FPayAccount As 出票人账号 ,FCashDate As 转账日期,FSignDate As 签发日期,FAmount As 金额,FRecieveName As 收款人,FRecieveBankName As 收款人开户行 ,FRecieveAccount As 收款人账号,FPurPose As 用途,FUsePurpose As 附加信息,Stuff(FPJRule,CharStart,Len(ReplaceChar),Right(ReplaceChar+FChequeNumber,Len(ReplaceChar))) As 支票号码 ,FPjPsw As 密码,'支票' As 票据种类,'1' As 票据张数 " & _
                "From cn_Bill_Cheque Left Join vpt_ChequeVolume On cn_Bill_Cheque.FBuyID=vpt_ChequeVolume.FBuyID"
            If CreateViewK3(sql) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT支票进账单")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89011")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a wire-transfer view from cn_Bill, limited to rows with FBillTypeID = 50, with
    ''' Chinese column aliases.
    ''' </summary>
    Private Sub tsMItemV2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV2.Click
        Try
            Dim sql As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT电汇凭证') Drop View PT电汇凭证;"
            sql &= _
                "CREATE VIEW dbo.PT电汇凭证 " & _
                "AS " & _
                "Select FSignDate As 出票日期,FNumber As 票据号码,FPayBankName As 汇出行名称,FPayName As 汇款人全称,FPayBankNumber As 汇出行账号,FPaySite As 汇出地点,FRecieveBankName As 收款行名称,FRecieveBankNumber As 收款行账号,FRecieveName As 收款人全称,FRecieveSite As 收款地点,FAmount As 金额,FPurPose As 用途,FExp As 附加信息,FCashDate As 转账日期,FSignDate As 签发日期,FChecker As 审核人,FArriver As 核销人,FPreparer As 制单人,FAttachs As 附寄单证数 " & _
                "From dbo.cn_Bill Where FBillTypeID=50"
            If CreateViewK3(sql) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT电汇凭证")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89012")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a voucher view for entries whose account sits under a root account named like 银行存款.
    ''' Amounts and original-currency amounts are summed per account, voucher, currency, detail and
    ''' explanation.
    ''' </summary>
    Private Sub tsMItemV3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV3.Click
        Try
            Dim sql As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT会计凭证_银行存款') Drop View PT会计凭证_银行存款;"
            sql &= _
                "CREATE VIEW dbo.PT会计凭证_银行存款 " & _
                "AS " & _
                "select b.FExplanation as 摘要,(select FName from T_Account where FAccountID=a.FAccountID)as 会计科目," & _
                "(select FDate from T_Voucher Where FVoucherID=a.FVoucherID) as 日期,(select FName from t_Currency where  FCurrencyID=a.FCurrencyID)as 币别," & _
                "isnull((select FName from t_Department Where FItemID in(select FItemID from t_ItemDetailV Where FDetailID=a.FDetailID And FItemClassID in (select FItemClassID from t_ItemClass where FSQLTableName='t_Department'))),'')as 部门," & _
                "sum(FAmount) as 金额,sum(FAmountFor) as 原币金额 from  T_VoucherEntry a,T_Voucher b " & _
                "Where a.FVoucherID=b.FVoucherID and FAccountID in(Select FAccountID from t_Account " & _
                "Where FRootID in(select FAccountID from t_account Where FName like '%银行存款%')) " & _
                "group by FAccountID,a.FVoucherID,FCurrencyID,FDetailID,b.FExplanation"
            If CreateViewK3(sql) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT会计凭证_银行存款")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89012")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a payment view from t_RP_NewReceiveBill, limited to FClassTypeID_CN '1006002'. The
    ''' account and settlement names are looked up by ID.
    ''' </summary>
    Private Sub tsMItemV4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV4.Click
        Try
            Dim sql As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT现金付款单') Drop View PT现金付款单;"
            sql &= _
                "CREATE VIEW dbo.PT现金付款单 " & _
                "AS " & _
                "Select " & _
                "(Select FKmmc from CN_Account t where t.FID=r.FAccountID_CN)as '科目'" & _
                ",FRecClientName_CN as '收款人名称',FRPBank as '收款人开户行',FBankAcct as '收款人账号',FPayClientName_CN as '付款人单位名称',FRPBank_Pay as '付款人开户行',FBankAcct_Pay as '付款人银行账号',(Select (case FName when '*' then '无' else FName end) from t_Settle where FitemID=r.FSettle)as '结算方式',FAmountFor_CN as '金额',FRecProvince_CN as '汇入地（省）',FRecCity_CN as '汇入地（城市）',FPayProvince_CN as '汇出地（省）',FPayCity_CN as '汇出地（城市）',FDate as '日期',FRemark as '备注',FPurpose_CN as '用途' from t_RP_NewReceiveBill r where FClassTypeID_CN='1006002'"
            If CreateViewK3(sql) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT现金付款单")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89028")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a view over vwICBill_8, left-joined to the stock bill, department, employee and
    ''' organization tables, so a bill row stays even when a lookup row is missing.
    ''' </summary>
    Private Sub tsMItemV5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV5.Click
        Try
            Dim sql As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT销售付款单') Drop View PT销售付款单;"
            sql &= _
                "CREATE VIEW dbo.PT销售付款单 " & _
                "AS " & _
                "(Select o.FPhone as '联系电话',o.FContact as '联系人',b.FDCStockID as '发货仓库',e.FName as '业务员',b.Fmodel as '规格型号',d.FName as '部门',FBatchNo as '批号',FQty as '实发数量',b.FNote as '备注',FUnitID as '单位',b.FBillerID as '制单人',FCheckDate as '审核日期',b.FSManagerID as '保管人',b.FFManagerID as '发货人',i.FBillNo as '编号',b.FNumber as '产品代码',b.Fcheckerid as '审核人',Fauxqty as '数量',b.FItemID as '产品名称',b.FSupplyID as '购货单位',b.FSaleStyle as '销售方式',b.FDate as '日期' from vwICBill_8 b left join ICStockBill i on i.FInterID=b.FInterID left join t_Department d on i.FDeptID=d.FItemID  left join t_Emp e on i.FEmpID=e.FItemID left join t_Organization o on i.FSupplyID=o.FItemID)"
            If CreateViewK3(sql) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT销售付款单")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89029")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a sales-invoice view that joins ICSale headers to ICSaleEntry lines by FInterID.
    ''' Every name lookup is wrapped in ISNULL, so a missing reference yields an empty string.
    ''' </summary>
    Private Sub tsMItemV6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV6.Click
        Try
            Dim sql As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT销售发票') Drop View PT销售发票;"
            sql &= _
                "CREATE VIEW dbo.PT销售发票 " & _
                "AS " & _
                "(Select a.FDate as 收款日期,a.FCheckDate as 审核日期,a.FFincDate as 日期,a.FBillNo as 发票号码,Isnull((Select FName from  t_Organization " & _
                " Where FItemID=a.FCustID),'')as 客户, " & _
                "Isnull((Select FBank from  t_Organization " & _
                " Where FItemID=a.FCustID),'')as 开户银行,Isnull((Select FName from  t_Emp Where FItemID=a.FEmpID),'')as 业务员,Isnull((Select FName from " & _
                " t_Department Where FItemID=a.FDeptID ),'')as 部门,Isnull((Select FName from " & _
                " t_User Where FUserID=a.FManagerID And FUserID<>0),'')as 主管, " & _
                "Isnull((Select FName from  t_User Where FUserID=a.FCheckerID And FUserID<>0),'')as 审核, " & _
                "Isnull((Select FName from  t_User Where FUserID=a.FPosterID  And FUserID<>0),'')as 记账, " & _
                "Isnull((Select FName from  t_User Where FUserID=a.FBillerID And FUserID<>0),'')as 开票人,Isnull((Select FNumber from t_Item Where FItemID=b.FItemID),'')as 产品代码,Isnull((Select FName from t_Item Where FItemID=b.FItemID),'')as 产品名称,Isnull((Select FModel from t_ICItem Where FItemID=b.FItemID),'')as 规格,Isnull((Select FName from t_MeasureUnit Where FItemID=b.FUnitID),'')as 单位,b.FPrice as 单价,b.FQty as 数量,b.FAmount as 金额,b.FTaxRate as 税率,b.FTaxAmount as " & _
                " 税额 From ICSale a,ICSaleEntry b Where a.FInterID=b.FInterID)"
            If CreateViewK3(sql) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT销售发票")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89031")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a voucher view for entries whose detail belongs to a supplier item whose full name
    ''' contains 应付账款 or 应付帐款. FDC splits each amount into a debit column (FDC = 1) or a credit
    ''' column (FDC = 0).
    ''' </summary>
    Private Sub tsMItemV7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV7.Click
        Try
            Dim sql As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT会计凭证_应付账款') Drop View PT会计凭证_应付账款;"
            sql &= _
                "CREATE VIEW dbo.PT会计凭证_应付账款 " & _
                "AS " & _
                "Select isnull((select FName from t_Item Where FLevel=3 And FItemID in(select FItemID from t_ItemDetailV Where FDetailID=b.FDetailID And FItemClassID in (select FItemClassID from t_ItemClass where FSQLTableName='t_Supplier'))),'')as 项目编号," & _
                "isnull((Select FName from t_Item where FLevel=2 And FItemID in (select FParentID from t_Item Where FItemID in(select FItemID from t_ItemDetailV Where FDetailID=b.FDetailID And FItemClassID in (select FItemClassID from t_ItemClass where FSQLTableName='t_Supplier')))),isnull((select FName from t_Item Where FItemID in(select FItemID from t_ItemDetailV Where FDetailID=b.FDetailID And FItemClassID in (select FItemClassID from t_ItemClass where FSQLTableName='t_Supplier'))),''))as 供应商," & _
                "FDate as 凭证日期,ISnull((select FName from T_VoucherGroup Where FGroupID=a.FGroupID),'') as 凭证字,Isnull(FNumber,0) as 凭证号,Case FDC When 1 then Isnull(FAmount,0) else 0 end as 借方金额,Case FDC When 0 then Isnull(FAmount,0) else 0 end as 贷方金额," & _
                "Isnull(a.FExplanation,'') as 摘要 From T_Voucher a RIGHT JOIN T_VoucherEntry b ON a.FVoucherID=b.FVoucherID Where b.FDetailID in(select FDetailID from t_Item i,t_ItemDetailV D Where i.FItemID=d.FitemID and i.fitemclassid=d.fitemclassid  " & _
                " and (FFullName like '%应付账款%' Or FFullName like '%应付帐款%') and d.FItemClassID in (select FItemClassID from t_ItemClass where FSQLTableName='t_Supplier')) "
            If CreateViewK3(sql) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT会计凭证_应付账款")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89032")
        End Try
    End Sub
End Class
