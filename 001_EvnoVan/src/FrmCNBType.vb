''' <summary>
''' Declares a public class with no members, fields or behavior here.
''' </summary>
Public Class FrmCNBtype

End Class
