Imports System.Reflection
Imports System.Windows.Forms
Imports CommonClass

''' <summary>
''' Tests in the "DataSet" collection run one at a time, because NewDataSet replaces the shared
''' MainPath, iniFile and DATA connection each of them relies on.
''' </summary>
<Collection("DataSet")>
Public Class BaseDataTests

    ' Customers in the auxiliary-data list: two added, one edited, one deleted; a second customer
    ' with the same code and name is refused.
    <Fact>
    Public Sub PayeeAddEditDeleteAndDuplicate()
        ' Each test works on its own fresh copy of the blank data set, so it starts with no
        ' customers.
        NewDataSet()
        Using d As New EvnoVan.FrmBasicDef("S_Payee")
            d.Show()
            Dim grid As DataGridView = Ctl(Of DataGridView)(d, "dgvInfo")
            ' The third name repeats the first with the same code 01, so the form refuses it;
            ' Click presses OK on the warning it shows.
            For Each n As String In {"甲公司", "乙公司", "甲公司"}
                Using p As New EvnoVan.FrmNewPayee("add")
                    p.frmNpayee = d
                    Ctl(Of TextBox)(p, "txtNumber").Text = "01"
                    Ctl(Of TextBox)(p, "txtName").Text = n
                    Click(p, "btnOK_Click")
                End Using
            Next
            ' Two rows, not three, proves the refused duplicate added nothing to the grid.
            Assert.Equal(2, grid.Rows.Count)
            grid.ClearSelection()
            grid.Rows(1).Selected = True
            ' The update form is keyed by the ID read from the selected row's first cell.
            Using p As New EvnoVan.FrmNewPayee("update", CInt(grid.Rows(1).Cells(0).Value))
                p.frmNpayee = d
                p.Show()
                Ctl(Of TextBox)(p, "txtBank").Text = "工商银行"
                Click(p, "btnOK_Click")
            End Using
            Assert.Equal("工商银行", Scalar("select UserBank from S_Payee where UserName='乙公司'"))
            grid.ClearSelection()
            grid.Rows(0).Selected = True
            ' Click answers OK / Yes to any confirmation the delete asks for, so the selected
            ' first row is removed.
            Click(d, "tsDelete_Click")
            Assert.Equal(1, grid.Rows.Count)
            ' The remaining row is the edited customer, whose name sits in the grid's third cell.
            Assert.Equal("乙公司", grid.Rows(0).Cells(2).Value)
        End Using
    End Sub

    ' Common summaries: add, a duplicate refused, edit and delete through FrmSummary's own buttons.
    <Fact>
    Public Sub SummaryAddEditDeleteAndDuplicate()
        NewDataSet()
        Using s As New EvnoVan.FrmSummary
            s.Show()
            ' As with customers, the repeated 货款 is refused after its warning box is confirmed.
            For Each n As String In {"货款", "运费", "货款"}
                Using a As New EvnoVan.FrmNewSummary("add")
                    a.frmUseNew = s
                    Ctl(Of TextBox)(a, "txtName").Text = n
                    Click(a, "btnOK_Click")
                End Using
            Next
            Assert.Equal(2, CInt(Scalar("select count(*) from S_Summary")))
            Dim id As Integer = CInt(Scalar("select ID from S_Summary where Context='运费'"))
            ' The update form is given the ID and the old text, and the new name replaces it in
            ' the same row.
            Using a As New EvnoVan.FrmNewSummary("update", id, "运费")
                a.frmUseNew = s
                Ctl(Of TextBox)(a, "txtName").Text = "差旅费"
                Click(a, "btnOK_Click")
            End Using
            Assert.Equal("差旅费", Scalar("select Context from S_Summary where ID=" & id))
            Dim grid As DataGridView = Ctl(Of DataGridView)(s, "dgvInfo")
            grid.ClearSelection()
            grid.Rows(0).Selected = True
            Click(s, "tsDel_Click")
            Assert.Equal(1, CInt(Scalar("select count(*) from S_Summary")))
        End Using
    End Sub

    ' A new custom class takes the first S_LevelClass slot whose name is empty.
    <Fact>
    Public Sub NewCustomClassTakesTheNextFreeSlot()
        NewDataSet()
        Using d As New EvnoVan.FrmBasicDefType
            ' getMaxClassID is private, so it is called through reflection.
            Dim free As MethodInfo = GetType(EvnoVan.FrmBasicDefType).GetMethod("getMaxClassID", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' In the blank data set slot 1 is still unnamed; once it is named, the next free slot
            ' is 2.
            Assert.Equal(1, free.Invoke(d, Nothing))
            Assert.True(ModCommon.ExecuteQuerys("Update S_LevelClass set ClassName='客户' where ClassID=1"))
            Assert.Equal(2, free.Invoke(d, Nothing))
        End Using
    End Sub

End Class
