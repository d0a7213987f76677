Imports System.Windows.Forms
Imports CommonClass

<Collection("DataSet")>
Public Class SettingsTests

    ' A new type under the root, a template moved into it and moved up past a second one: the
    ' rows of S_NoteLink the home screen's type tree and template list read.
    <Fact>
    Public Sub TypeAndTemplateMovesInNoteLink()
        NewDataSet()
        Dim t As String = EvnoVan.frmBills.AddType("新类型", "-1")
        Assert.Equal("0", CStr(Scalar("select FType from S_NoteLink where FGuid='" & t & "'")))
        ModCommon.ExecuteQuerys("insert into S_NoteLink(FGuid,FCaption,FParent,FType,FOrderID,FImage,FFileName) values ('n1','一','x',-1,0,1,'MainPath\files\1.EvnoVan')")
        ModCommon.ExecuteQuerys("insert into S_NoteLink(FGuid,FCaption,FParent,FType,FOrderID,FImage,FFileName) values ('n2','二','x',-1,1,1,'MainPath\files\2.EvnoVan')")
        EvnoVan.frmBills.MoveToType("n2", t)
        EvnoVan.frmBills.MoveToType("n1", t)
        Assert.Equal(t, Scalar("select FParent from S_NoteLink where FGuid='n1'"))
        Assert.True(EvnoVan.frmBills.MoveOrder("n1", EvnoVan.TypeMove.up))
        Assert.False(EvnoVan.frmBills.MoveOrder("n1", EvnoVan.TypeMove.up))
        Dim dt As DataTable = EvnoVan.Fun.dsLinkIni().Tables(0)
        Dim rows() As DataRow = dt.Select("FType=-1 And FParent='" & t & "'", "FOrderID")
        Assert.Equal("n1", rows(0)("FGuid"))
        Assert.Equal("n2", rows(1)("FGuid"))
        Assert.False(EvnoVan.frmBills.DeleteType(t))
    End Sub

    ' A new template on a data set without types is linked under a "常用票据" type made for it,
    ' a root type the home screen's type tree lists; the next one joins the same type.
    <Fact>
    Public Sub NewTemplateIsListedUnderCommonType()
        NewDataSet()
        Assert.True(EvnoVan.Fun.WriteLinkIni("g1", "甲", 1))
        Assert.True(EvnoVan.Fun.WriteLinkIni("g2", "乙", 1))
        Dim dt As DataTable = EvnoVan.Fun.dsLinkIni().Tables(0)
        Dim types() As DataRow = dt.Select("FType=0 And FParent='-1'")
        Assert.Equal("常用票据", Assert.Single(types)("FCaption"))
        Assert.Equal(2, dt.Select("FType=-1 And FParent='" & CStr(types(0)("FGuid")) & "'").Length)
    End Sub

    ' The start function chosen in frmStartUp is the home-screen button LoadStatus selects.
    <Fact>
    Public Sub StartFunctionIsReadBackByLoadStatus()
        NewDataSet()
        Using s As New EvnoVan.frmStartUp
            s.Show()
            Ctl(Of RadioButton)(s, "btnFunction").Checked = True
            Ctl(Of ComboBox)(s, "cbxFunction").SelectedIndex = 1
            Click(s, "btnOk_Click")
        End Using
        Using m As New EvnoVan.frmMainUI
            For Each n As String In {"NotePrint", "NoteManager"}
                m.imgBtns.add(New PictureBox With {.Name = n})
            Next
            Click(m, "LoadStatus")
            Assert.Equal("NoteManager", m.imgBtns.Selected.Name)
        End Using
    End Sub

End Class
