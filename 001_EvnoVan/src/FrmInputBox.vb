''' <summary>
''' Modal prompt for one line of text: the caller sets the title, prompt and default text, Load
''' copies them onto the form, and OK returns DialogResult.OK only for non-empty text that passes
''' the special-character check.
''' </summary>
Public Class FrmInputBox
    Private _ShwoTitle As String = ""
    Private _ShowMessageText As String = ""
    Private _DefaultValue As String = ""


    Public Property ShowTitle
        Get
            Return Me._ShwoTitle
        End Get
        Set(ByVal value)
            Me._ShwoTitle = value
        End Set
    End Property

    Public Property ShowMessageText
        Get
            Return Me._ShowMessageText
        End Get
        Set(ByVal value)
            Me._ShowMessageText = value
        End Set
    End Property

    Public Property DefaultValue
        Get
            Return Me._DefaultValue
        End Get
        Set(ByVal value)
            Me._DefaultValue = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel yields DialogResult.No rather than Cancel, so a caller must test for No, or for
        ' anything other than OK, to detect refusal.
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Whitespace-only input counts as empty; the text is reselected and focused so the user
        ' can retype, and the dialog stays open.
        If txtInput.Text.Trim = "" Then
            MessageBox.Show("输入名称不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtInput.SelectAll()
            txtInput.Focus()
        Else
            ' The check receives the trimmed text; when it returns False, the dialog stays open
            ' with the input selected.
            If NControls.IO.InOutPut.CheckSpecialChar(txtInput.Text.Trim()) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Exit Sub
            Else
                txtInput.SelectAll()
                txtInput.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' DefaultValue, ShowTitle and ShowMessageText must be set before showing; they are copied in
    ''' once here. An empty title or prompt leaves the caption or label the caller set directly.
    ''' </summary>
    Private Sub FrmInputBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txtInput.Text = Me.DefaultValue
        If Me.ShowTitle <> "" Then Me.Text = Me.ShowTitle
        If Me.ShowMessageText <> "" Then lblShowText.Text = Me.ShowMessageText
    End Sub
End Class
