Partial Class DataBridge1
    Inherits System.Windows.Forms.Form

    Friend WithEvents gpbDataBase As System.Windows.Forms.GroupBox
    Friend WithEvents labPad As System.Windows.Forms.Label
    Friend WithEvents labUsr As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tsb As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnPathE As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnPathA As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnA As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Radwindows As System.Windows.Forms.RadioButton
    Friend WithEvents Radsqlserver As System.Windows.Forms.RadioButton
    Friend WithEvents labpw As System.Windows.Forms.Label
    Friend WithEvents labUs As System.Windows.Forms.Label
    Friend WithEvents labSer As System.Windows.Forms.Label
    Friend WithEvents LabDBNa As System.Windows.Forms.Label
    Friend WithEvents Labport As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnR As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents gpbFieldMap As System.Windows.Forms.GroupBox
    Friend WithEvents FieldTo As System.Windows.Forms.DataGridViewComboBoxColumn
End Class
