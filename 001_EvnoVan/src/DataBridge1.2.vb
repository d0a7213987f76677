' Adds data-bridge behaviour to a form that maps source-data fields to a template and acts on the
' loaded source rows. Source rows sit in the first table of dsData, are navigated through cmData
' and carry a Boolean F_Selected flag; selection, export, filtering and editing all read that
' shared state. Before reading the flag, handlers commit the grid's pending edit so a just-ticked
' box is counted. Other handlers build SQL Server or Oracle views through CreateViewK3 and then
' select the new view in a table combo. Failures are written with WriteErrorLogs, and some are
' also shown to the user with a numeric message code.
#Region "Imports"

Imports CommonClass
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Data.OracleClient
Imports System.Text.RegularExpressions
Imports System.Drawing.Printing

#End Region

Partial Public Class DataBridge1
    Inherits System.Windows.Forms.Form

#Region "变量定义"

    ''' <summary>
    ''' Grid holding the field-mapping table; tsImport_Click reads its DataSource as a DataTable.
    ''' </summary>
    Friend WithEvents dgFieldMap As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Template definition handed unchanged to the insert dialog.
    ''' </summary>
    Dim dsTemplate As DataSet
    ''' <summary>
    ''' Loaded source data; only Tables(0) is used, and it carries the F_Selected column read by
    ''' selection and export.
    ''' </summary>
    Dim dsData As DataSet
    ''' <summary>
    ''' Binding position of the source grid; its Current item is the record opened by tsEdit_Click,
    ''' and EndCurrentEdit is called on it to commit pending cell edits.
    ''' </summary>
    Public cmData As CurrencyManager
    ''' <summary>
    ''' Holds the current row handed to FrmRelate.
    ''' </summary>
    Dim drv As DataRowView

    Private Enum pTypes
        Name
        Acct
        Bank
        LinkMan
        Tel
        Province
        City
        District
        Address
        Dec
    End Enum

    ''' <summary>
    ''' Recordset passed through to the insert dialog.
    ''' </summary>
    Private rcADO As ADODB.Recordset
    ''' <summary>
    ''' Result of the font-fitting recursion; being a field lets every level of the recursion share
    ''' the final font.
    ''' </summary>
    Private _sf As Font
    ''' <summary>
    ''' 全文字适应控件设置字体
    ''' </summary>
    Private Function setFont(ByVal _font As Font, ByVal _len As Integer, ByVal _hei As Integer, ByVal _value As String) As Font
        ' Shrinks a font in 0.1-point steps until the text, less one trailing line feed, plus a
        ' 5-pixel margin fits the given size. Width must stay within _len and height strictly
        ' below _hei. The recursive call's return value is not used: the deepest call stores the
        ' fitting font in _sf, and each outer level returns that field. Example: at 10 pt the text
        ' is too wide, so 9.9 is measured, then 9.8, and so on, until it fits; each level creates
        ' and disposes its own Graphics.
        Try
            If _value <> "" Then
                ' Drops only one trailing line feed, so the extra empty line is not counted in the
                ' measured height.
                If _value.EndsWith(vbLf) Then
                    _value = _value.Remove(_value.Length - 1)
                End If
            End If
            Dim g As System.Drawing.Graphics = Me.CreateGraphics()
            Dim sizef As SizeF = g.MeasureString(_value, _font)
            g.Dispose()
            _i = _font.SizeInPoints
            If CInt(sizef.Width) + 5 > _len Or CInt(sizef.Height) + 5 >= _hei Then
                _i = _font.SizeInPoints
                _i = _i - 0.1
                _sf = New Font(_font.Name, CSng(_i), _font.Style)
                setFont(_sf, _len, _hei, _value)
            Else
                _sf = _font
            End If
            Return _sf
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89026", "", "")
            ' On any failure the caller gets back the unchanged starting font.
            Return _font
        End Try
    End Function

    Private Enum sTypes
        ''' <summary>
        ''' Numbered from 1, unlike eDataBaseType, which starts at 0; a value cast from one enum
        ''' does not line up with the other.
        ''' </summary>
        OLEDB = 1
        SQL = 2
        ORACLE = 3
    End Enum

    ''' <summary>
    ''' 资料的类型,分EXCEL,ACCESS,SQL,ORACLE数据库
    ''' </summary>
    Private Enum eDataBaseType
        Excel = 0
        Access = 1
        SQL = 2
        Oracle = 3
    End Enum

#End Region

    ''' <summary>
    ''' 全文字适应控件设置字体
    ''' </summary>
    Private Function setFontAutoFit(ByVal _font As Font, ByVal _outcontrol As System.Windows.Forms.Control, ByVal _control As RichTextBox) As Font
        ' Shrinks the font in 0.1-point steps until the RichTextBox text, reshaped by ResetString
        ' for the target control, fits that control's height; width is not checked. The target
        ' control's Font is updated at every step, so it ends with the last font tried. As in
        ' setFont, the final font is passed back through _sf rather than through the recursive
        ' call's return value.
        Try
            Dim g As System.Drawing.Graphics = Me.CreateGraphics()
            Dim _str As String = _control.Text.Trim
            _sf = _font
            _str = ResetString(_str, _outcontrol).Trim()
            Dim sizef As SizeF = g.MeasureString(_str, _sf)
            g.Dispose()
            If (CInt(sizef.Height) > _outcontrol.Height) Then
                _i = _font.SizeInPoints
                _i = _i - 0.1
                _sf = New Font(_font.Name, CSng(_i), _font.Style)
                _outcontrol.Font = _sf
                setFontAutoFit(_sf, _outcontrol, _control)
            End If
            Return _sf
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89027", "", "")
            Return _font
        End Try
    End Function

    ''' <summary>
    ''' 全选
    ''' </summary>
    Private Sub dgDataSelectAll(ByVal bool As Boolean)
        ' Sets F_Selected to the given value on every row of the first source table. Nothing
        ' happens when no data is loaded.
        Try
            Dim dt As DataTable = Nothing
            If dsData Is Nothing Then Exit Sub
            dt = dsData.Tables(0)
            If dt Is Nothing Then Exit Sub
            ' Commits any pending cell edit first, so an edit in progress cannot later overwrite
            ' the value set in the loop.
            cmData.EndCurrentEdit()
            cmData.Refresh()

            Dim drv As DataRow
            Dim i As Integer = 0
            For i = 0 To dt.Rows.Count - 1
                drv = dt.Rows(i)
                drv.BeginEdit()
                drv("F_Selected") = bool
                drv.EndEdit()
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89025", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 导入到数据库
    ''' </summary>
    Private Sub tsImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsImport.Click
        ' Opens the insert dialog with a copy of the field map, so changes made in the dialog do
        ' not reach the table bound to dgFieldMap. The dialog also gets the recordset, the
        ' currency manager and the template. It is modal, so this handler waits until it closes.
        Try
            Dim dtb As DataTable = CType(dgFieldMap.DataSource, DataTable)
            Dim frm As New DataBridgeDataInsert(dtb.Copy, rcADO, cmData, dsTemplate)
            frm.NoteName = _NoteName
            frm.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' 打开过滤窗口
    ''' </summary>
    Private Sub tsFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFilter.Click
        ' Gives the filter dialog the live source table, not a copy, together with this form.
        Try
            If dsData Is Nothing Then Exit Sub
            Dim dtb As DataTable = dsData.Tables(0)
            Dim frm As New DataBridgeFilter(dtb, Me)
            frm.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' 此时代码点一下对应EXCEL一格
    ''' </summary>
    Private Sub dgFieldMap_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFieldMap.CellClick
        Try
            ' Only editable body cells qualify; header clicks arrive with a row or column index of
            ' -1 and are skipped.
            If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso dgFieldMap(e.ColumnIndex, e.RowIndex) IsNot Nothing AndAlso (Not dgFieldMap(e.ColumnIndex, e.RowIndex).ReadOnly) Then
                Dim cmbColumn As System.Windows.Forms.DataGridViewComboBoxColumn = TryCast(dgFieldMap.Columns(e.ColumnIndex), System.Windows.Forms.DataGridViewComboBoxColumn)
                If cmbColumn IsNot Nothing Then
                    ' Enters edit mode and opens the list at once, so a combo cell shows its
                    ' choices on the first click instead of needing a second click.
                    dgFieldMap.BeginEdit(False)
                    Dim cmbList As System.Windows.Forms.DataGridViewComboBoxEditingControl = TryCast(dgFieldMap.EditingControl, System.Windows.Forms.DataGridViewComboBoxEditingControl)
                    If cmbList IsNot Nothing Then
                        cmbList.DroppedDown = True
                    End If
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' 重新获取来源数据表
    ''' </summary>
    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        ' Reloads the source data with an empty argument.
        LoadPrintData("")
    End Sub

    Private Sub dgFieldMap_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgFieldMap.DataError
        ' Handling this event keeps the grid from showing its default error dialog; errors raised
        ' here are only logged.
        Try
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    Private Sub tsEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEdit.Click
        Try
            Dim frmrelate As New FrmRelate
            ' Takes the row at the currency manager's current position; this fails when no data is
            ' bound, and the failure is only logged.
            drv = cmData.Current
            frmrelate.RelateNoteID = NoteID
            frmrelate.rDrs = drv
            frmrelate.Text = _NoteName
            ' The continuous-print button is hidden, since the record is opened from the bridge
            ' rather than for printing.
            frmrelate.tsContinsPrint.Visible = False
            frmrelate.StartPosition = FormStartPosition.CenterScreen
            ' Loads the record before ShowDialog so the form opens already filled.
            frmrelate.LoadDataBridge()
            frmrelate.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    Private Sub dgData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgData.DoubleClick
    End Sub

    Private Sub dgData_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgData.MouseUp
    End Sub

    Private Sub GetOneCol(ByVal MyDataGrid As DataGrid, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try

            Dim htInfo As DataGrid.HitTestInfo
            Dim pt As New Point(e.X, e.Y)
            ' Hit-tests the mouse position; only a click on a cell moves the current cell and
            ' selects the whole row.
            htInfo = MyDataGrid.HitTest(pt) '获取点击时的单元格信息; 

            If htInfo.Type = DataGrid.HitTestType.Cell Then
                MyDataGrid.CurrentCell = New DataGridCell(htInfo.Row, htInfo.Column)
                MyDataGrid.Select(htInfo.Row)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    Private Sub tsExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExcel.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Export runs only when the source grid is bound; otherwise the user is told there is
            ' nothing to export.
            If dgData.DataSource Is Nothing = False Then
                '离开当前格，表格中正在编辑的勾选写入数据
                If cmData.Count > 0 Then dgData.CurrentCell = New DataGridCell(dgData.CurrentCell.RowNumber, 0)
                cmData.EndCurrentEdit()
                Dim ds As DataSet = dsData
                ' Copy holds the data and Clone holds only the structure; selected rows are copied
                ' into the empty clone, so the bound table is not changed.
                Dim dt As DataTable = ds.Tables(0).Copy
                Dim dtSaveT As DataTable = dt.Clone
                Dim i As Integer = 0

                For i = 0 To dt.Rows.Count - 1
                    ' Compares the flag with the string "True"; only rows that match are exported.
                    If dt.Rows(i)("F_Selected") = "True" Then
                        dtSaveT.Rows.Add(dt.Rows(i).ItemArray)
                    End If
                Next
                ' Drops the last column of the result before export; its index comes from the
                ' copy, which has the same columns.
                dtSaveT.Columns.RemoveAt(dt.Columns.Count - 1)
                Dim frm As New DataSet_Excel(dtSaveT, "")
                frm.Save()
            Else
                MessageBox.Show("没有可引出的数据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The cursor is reset on both the success path and the error path.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            Me.Cursor = Cursors.Default
            ModCommon.MsgShow(ex, "89030", "", "")
        End Try
    End Sub

    Private Sub tsEASPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEASPay.Click
        Try
            '付款单
            Dim SQLV As String = ""
            ' Uses CREATE OR REPLACE, so running it again redefines the view instead of failing.
            ' The result is selected in cmbTableO, not cmbTableS.
            SQLV &= "Create or replace view V_EAS付款单 as SELECT a.FPAYEENAME as 收款人,a.FPayeeBank AS 收款银行,a.FPayeeAccountBank AS 收款账号,a.FActualPayAmount as 已付金额,a.FCAPITALAMOUNT AS 金额大写,a.FDESCRIPTION AS 用途,a.FBizDate as 付款日期,b.FNAME_L2 AS 付款银行,c.FBankAccountNumber AS 付款账号,d.FNAME_L2 AS 币别,a.FAccessoryAmt as 票据张数 "
            SQLV &= "FROM T_CAS_PaymentBill a inner join T_BD_Bank b on a.FPayerBankID=b.fid inner join T_BD_AccountBanks c on a.FPayerAccountBankID=c.fid inner join T_BD_Currency d on a.FCurrencyID=d.fid"
            ' The view is selected and the success message shown only when CreateViewK3 reports
            ' success.
            If CreateViewK3(SQLV) = False Then Exit Sub
            ' FindString gives -1 when no item starts with the view name, and setting
            ' SelectedIndex to -1 clears the combo's selection.
            cmbTableO.SelectedIndex = cmbTableO.FindString("V_EAS付款单")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89032", "", "")
        End Try
    End Sub

    Private Sub tsMItemV1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV1.Click
        Try
            ' Each existing view is dropped through a sysobjects check before it is recreated, so
            ' the batch can be run again. The helper view is created first because the second view
            ' joins to it.
            Dim SQLV As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='vpt_ChequeVolume') Drop View vpt_ChequeVolume;"

            ' The helper view locates the run of '*' in FPJRule. CharStart is the first '*', and
            ' ReplaceChar is the rightmost n characters of the padding literal, where n is the
            ' length from the first '*' to the last '*'. Example: FPJRule 'AB***C' has length 6,
            ' first '*' at 3 and first '*' of the reversed text at 2, so n = 6 - 2 - 3 + 2 = 3 and
            ' ReplaceChar = '000'.
            SQLV &= "CREATE VIEW dbo.vpt_ChequeVolume AS " & _
                "SELECT FBuyID, FBankName, FPayAccount, CHARINDEX('*', FPJRule) AS CharStart ," & _
                "RIGHT('10000000000', LEN(FPJRule) - CHARINDEX('*', REVERSE(FPJRule)) - CHARINDEX('*', FPJRule) + 2) AS ReplaceChar, " & _
                "FPJRule FROM dbo.cn_Bill_ChequeVolume;"

            SQLV &= "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT支票进账单') Drop View PT支票进账单;"
            ' Stuff replaces the '*' run with the cheque number left-padded to that run's length.
            ' Continuing the example, FChequeNumber '42' gives Right('00042', 3) = '042' and the
            ' cheque number 'AB042C'. The left join keeps cheques that have no matching volume.
            SQLV &= "CREATE VIEW dbo.PT支票进账单 AS " & _
                 "Select FPayName As 出票人名称,FBankName As 付款人开户行名称,FPayAccount As 出票人账号 ,FCashDate As 转账日期,FSignDate As 签发日期," & _
                 "FAmount As 金额,FRecieveName As 收款人,FRecieveBankName As 收款人开户行 ,FRecieveAccount As 收款人账号,FPurPose As 用途,FUsePurpose As 附加信息," & _
                 "Stuff(FPJRule,CharStart,Len(ReplaceChar),Right(ReplaceChar+FChequeNumber,Len(ReplaceChar))) As 支票号码 ," & _
                 "FPjPsw As 密码,'支票' As 票据种类,'1' As 票据张数 From cn_Bill_Cheque Left Join vpt_ChequeVolume On cn_Bill_Cheque.FBuyID=vpt_ChequeVolume.FBuyID"


            If CreateViewK3(SQLV) = False Then Exit Sub

            cmbTableS.SelectedIndex = cmbTableS.FindString("PT支票进账单")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89011", "", "")
        End Try
    End Sub
    Private Sub tsMItemV2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV2.Click
        Try
            ' Builds a view over cn_Bill, limited to a single bill type, that renames the bill
            ' columns to the labels used by the print template.
            Dim SQLV As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT电汇凭证') Drop View PT电汇凭证;"
            SQLV &= "CREATE VIEW dbo.PT电汇凭证 AS " & _
                "Select FSignDate As 出票日期,FNumber As 票据号码,FPayBankName As 汇出行名称,FPayName As 汇款人全称,FPayBankNumber As 汇出行账号,FPaySite As 汇出地点,FRecieveBankName As 收款行名称,FRecieveBankNumber As 收款行账号,FRecieveName As 收款人全称,FRecieveSite As 收款地点,FAmount As 金额,FPurPose As 用途,FExp As 附加信息,FCashDate As 转账日期,FSignDate As 签发日期,FChecker As 审核人,FArriver As 核销人,FPreparer As 制单人,FAttachs As 附寄单证数 " & _
                "From dbo.cn_Bill Where FBillTypeID=50"
            If CreateViewK3(SQLV) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT电汇凭证")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89012", "", "")
        End Try
    End Sub
    Private Sub tsMItemV3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV3.Click
        Try
            Dim SQLV As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT会计凭证_银行存款') Drop View PT会计凭证_银行存款;"

            ' Sums amounts per account, voucher, currency, detail and explanation. Only accounts
            ' whose root account's name contains 银行存款 are included. Account, date and currency
            ' names come from correlated subqueries.
            SQLV &= "CREATE VIEW dbo.PT会计凭证_银行存款 AS select b.FExplanation as 摘要,(select FName from T_Account where FAccountID=a.FAccountID)as 会计科目,"
            SQLV &= "(select FDate from T_Voucher Where FVoucherID=a.FVoucherID) as 日期,(select FName from t_Currency where  FCurrencyID=a.FCurrencyID)as 币别,"
            ' The department is reached through the entry's item detail, restricted to the item
            ' class whose table is t_Department; no match gives an empty string.
            SQLV &= "isnull((select FName from t_Department Where FItemID in(select FItemID from t_ItemDetailV Where FDetailID=a.FDetailID And FItemClassID in (select FItemClassID from t_ItemClass where FSQLTableName='t_Department'))),'')as 部门,"
            SQLV &= "sum(FAmount) as 金额,sum(FAmountFor) as 原币金额 from  T_VoucherEntry a,T_Voucher b Where a.FVoucherID=b.FVoucherID and FAccountID in(Select FAccountID from t_Account Where FRootID in(select FAccountID from t_account Where FName like '%银行存款%')) group by FAccountID,a.FVoucherID,FCurrencyID,FDetailID,b.FExplanation"
            If CreateViewK3(SQLV) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT会计凭证_银行存款")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89012", "", "")
        End Try
    End Sub
    Private Sub tsMItemV4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV4.Click
        Try
            Dim SQLV As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT现金付款单') Drop View PT现金付款单;"
            ' Restricted to receive bills of one class type. A settlement whose name is '*' is
            ' shown as 无, and the account name is looked up from CN_Account by FAccountID_CN.
            SQLV &= "CREATE VIEW dbo.PT现金付款单 AS Select (Select FKmmc from CN_Account t where t.FID=r.FAccountID_CN)as '科目',FRecClientName_CN as '收款人名称',FRPBank as '收款人开户行',FBankAcct as '收款人账号',FPayClientName_CN as '付款人单位名称',FRPBank_Pay as '付款人开户行',FBankAcct_Pay as '付款人银行账号',(Select (case FName when '*' then '无' else FName end) from t_Settle where FitemID=r.FSettle)as '结算方式',FAmountFor_CN as '金额',FRecProvince_CN as '汇入地（省）',FRecCity_CN as '汇入地（城市）',FPayProvince_CN as '汇出地（省）',FPayCity_CN as '汇出地（城市）',FDate as '日期',FRemark as '备注',FPurpose_CN as '用途' from t_RP_NewReceiveBill r where FClassTypeID_CN='1006002'"
            If CreateViewK3(SQLV) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT现金付款单")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89028", "", "")
        End Try
    End Sub

    Private Sub tsMItemV5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV5.Click
        Try
            Dim SQLV As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT销售付款单') Drop View PT销售付款单;"
            ' Starts from the bill view vwICBill_8 and left-joins the stock bill, department,
            ' employee and organization, so bill lines without a match in those tables are still
            ' listed.
            SQLV &= "CREATE VIEW dbo.PT销售付款单 AS (Select o.FPhone as '联系电话',o.FContact as '联系人',b.FDCStockID as '发货仓库',e.FName as '业务员',b.Fmodel as '规格型号',d.FName as '部门',FBatchNo as '批号',FQty as '实发数量',b.FNote as '备注',FUnitID as '单位',b.FBillerID as '制单人',FCheckDate as '审核日期',b.FSManagerID as '保管人',b.FFManagerID as '发货人',i.FBillNo as '编号',b.FNumber as '产品代码',b.Fcheckerid as '审核人',Fauxqty as '数量',b.FItemID as '产品名称',b.FSupplyID as '购货单位',b.FSaleStyle as '销售方式',b.FDate as '日期' from vwICBill_8 b left join ICStockBill i on i.FInterID=b.FInterID left join t_Department d on i.FDeptID=d.FItemID  left join t_Emp e on i.FEmpID=e.FItemID left join t_Organization o on i.FSupplyID=o.FItemID)"
            If CreateViewK3(SQLV) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT销售付款单")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89029", "", "")
        End Try
    End Sub
    Private Sub tsMItemV6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV6.Click
        Try
            Dim SQLV As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT销售发票') Drop View PT销售发票;"
            ' One row per sales invoice entry, matched to its header on FInterID. Every name
            ' lookup is wrapped in Isnull with '', and users with FUserID 0 are excluded, so
            ' missing or zero references show as empty text.
            SQLV &= "CREATE VIEW dbo.PT销售发票 AS (Select a.FDate as 收款日期,a.FCheckDate as 审核日期,a.FFincDate as 日期,a.FBillNo as 发票号码,Isnull((Select FName from  t_Organization  Where FItemID=a.FCustID),'')as 客户, Isnull((Select FBank from  t_Organization  Where FItemID=a.FCustID),'')as 开户银行,Isnull((Select FName from  t_Emp Where FItemID=a.FEmpID),'')as 业务员,Isnull((Select FName from  t_Department Where FItemID=a.FDeptID ),'')as 部门,Isnull((Select FName from  t_User Where FUserID=a.FManagerID And FUserID<>0),'')as 主管, Isnull((Select FName from  t_User Where FUserID=a.FCheckerID And FUserID<>0),'')as 审核, Isnull((Select FName from  t_User Where FUserID=a.FPosterID  And FUserID<>0),'')as 记账, Isnull((Select FName from  t_User Where FUserID=a.FBillerID And FUserID<>0),'')as 开票人,Isnull((Select FNumber from t_Item Where FItemID=b.FItemID),'')as 产品代码,Isnull((Select FName from t_Item Where FItemID=b.FItemID),'')as 产品名称,Isnull((Select FModel from t_ICItem Where FItemID=b.FItemID),'')as 规格,Isnull((Select FName from t_MeasureUnit Where FItemID=b.FUnitID),'')as 单位,b.FPrice as 单价,b.FQty as 数量,b.FAmount as 金额,b.FTaxRate as 税率,b.FTaxAmount as  税额 From ICSale a,ICSaleEntry b Where a.FInterID=b.FInterID)"
            If CreateViewK3(SQLV) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT销售发票")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89031", "", "")
        End Try
    End Sub
    Private Sub tsMItemV7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMItemV7.Click
        Try
            Dim SQLV As String = "If Exists (Select * From dbo.sysobjects Where xtype='V' And Name='PT会计凭证_应付账款') Drop View PT会计凭证_应付账款;"
            ' The supplier column prefers the name of the level-2 parent of the supplier item,
            ' falling back to the item's own name and then to ''. The project column uses only a
            ' level-3 item.
            SQLV &= "CREATE VIEW dbo.PT会计凭证_应付账款 AS Select isnull((select FName from t_Item Where FLevel=3 And FItemID in(select FItemID from t_ItemDetailV Where FDetailID=b.FDetailID And FItemClassID in (select FItemClassID from t_ItemClass where FSQLTableName='t_Supplier'))),'')as 项目编号,"
            SQLV &= "isnull((Select FName from t_Item where FLevel=2 And FItemID in (select FParentID from t_Item Where FItemID in(select FItemID from t_ItemDetailV Where FDetailID=b.FDetailID And FItemClassID in (select FItemClassID from t_ItemClass where FSQLTableName='t_Supplier')))),"
            SQLV &= "isnull((select FName from t_Item Where FItemID in(select FItemID from t_ItemDetailV Where FDetailID=b.FDetailID And FItemClassID in (select FItemClassID from t_ItemClass where FSQLTableName='t_Supplier'))),''))as 供应商,"
            ' FDC decides the column: 1 puts the amount under 借方金额 and 0 under 贷方金额, with the
            ' other column set to 0.
            SQLV &= "FDate as 凭证日期,ISnull((select FName from T_VoucherGroup Where FGroupID=a.FGroupID),'') as 凭证字,Isnull(FNumber,0) as 凭证号,Case FDC When 1 then Isnull(FAmount,0) else 0 end as 借方金额,Case FDC When 0 then Isnull(FAmount,0) else 0 end as 贷方金额,"
            ' The RIGHT JOIN keeps voucher entries even when no matching T_Voucher header exists.
            ' Entries are limited to supplier item details whose full name contains either
            ' spelling of 应付账款.
            SQLV &= "Isnull(a.FExplanation,'') as 摘要 From T_Voucher a RIGHT JOIN T_VoucherEntry b ON a.FVoucherID=b.FVoucherID Where b.FDetailID in(select FDetailID from t_Item i,t_ItemDetailV D Where i.FItemID=d.FitemID and i.fitemclassid=d.fitemclassid  "
            SQLV &= " and (FFullName like '%应付账款%' Or FFullName like '%应付帐款%') and d.FItemClassID in (select FItemClassID from t_ItemClass where FSQLTableName='t_Supplier')) "
            If CreateViewK3(SQLV) = False Then Exit Sub
            cmbTableS.SelectedIndex = cmbTableS.FindString("PT会计凭证_应付账款")
            MessageBox.Show("创建视图已完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "89032", "", "")
        End Try
    End Sub


End Class
