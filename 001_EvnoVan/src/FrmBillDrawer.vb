''' <summary>
''' The supplier list (S_BillDrawer): FrmBasicDef opened on that table, so FrmNewBillDrawer fills
''' its edit fields from dgvInfo and refreshes it through LoadSubItemsInfo as it does there.
''' </summary>
Public Class FrmBillDrawer
    Inherits FrmBasicDef

    Public Sub New()
        MyBase.New("S_BillDrawer")
    End Sub
End Class
