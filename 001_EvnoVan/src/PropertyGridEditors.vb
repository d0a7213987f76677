Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' 字体：用字体对话框编辑 "名称,大小pt,Style=样式" 形式的字体文字(各 Draw* 的 FFont)。
''' </summary>
Public Class PropertyGridFontItem
    Inherits UITypeEditor

    ''' <summary>
    ''' Modal makes the property grid show a button that opens the dialog in EditValue.
    ''' </summary>
    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Using dlg As New FontDialog
            ' A Nothing value is parsed as an empty string. The stored font text is turned back
            ' into a Font so the dialog opens on the current choice.
            dlg.Font = NControls.DrawItem.DrawCurrency.ParseFont(CStr(IIf(value Is Nothing, "", value)))
            ' Cancel returns the original value, so the property does not change.
            If dlg.ShowDialog() <> DialogResult.OK Then Return value
            Dim f As Font = dlg.Font
            ' For example, 9-point bold Arial gives Arial,9pt,Style=Bold. Enum.ToString writes a
            ' combined style as Bold, Italic, so the style part can contain a comma and a space.
            Return f.Name & "," & f.SizeInPoints & "pt,Style=" & f.Style.ToString
        End Using
    End Function
End Class

''' <summary>
''' 图片文件：选择背景图或图片控件的图片路径。
''' </summary>
Public Class PropertyGridFileItem
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Using dlg As New OpenFileDialog
            dlg.Filter = "图片文件 (*.jpg;*.jpeg;*.bmp;*.gif;*.png)|*.jpg;*.jpeg;*.bmp;*.gif;*.png|所有文件 (*.*)|*.*"
            If dlg.ShowDialog() <> DialogResult.OK Then Return value
            ' Files larger than 3,072,000 bytes are refused with a warning, and the old value is
            ' kept. The property receives the full path, not the image itself.
            If New IO.FileInfo(dlg.FileName).Length > 3072000 Then
                MessageBox.Show("文件大小超过3MB，请重新选择文件！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return value
            End If
            Return dlg.FileName
        End Using
    End Function
End Class

''' <summary>
''' 表达式：在本票据的字段名中选择(双击插入)或直接输入。FieldTypes 为空时列出所有有名称的字段。
''' </summary>
Public Class PropertyGridExpressionItem
    Inherits UITypeEditor

    ''' <summary>
    ''' The Name values of designer items whose ControlName may be offered in the list. Subclasses
    ''' override this to narrow or widen the choice.
    ''' </summary>
    Protected Overridable ReadOnly Property FieldTypes() As String()
        Get
            Return New String() {"Edit", "DropDown", "Currency", "Split", "Date"}
        End Get
    End Property

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        ' The dialog is built in code on every edit. All controls are added to frm, so disposing
        ' frm in Finally disposes them as well.
        Dim frm As New Form, txt As New TextBox, lst As New ListBox, btnOK As New Button, btnCancel As New Button
        Try
            frm.Text = "表达式" : frm.Size = New Size(360, 320) : frm.StartPosition = FormStartPosition.CenterParent
            frm.FormBorderStyle = FormBorderStyle.FixedDialog : frm.MaximizeBox = False : frm.MinimizeBox = False
            txt.Multiline = True : txt.SetBounds(8, 8, 330, 60) : txt.Text = CStr(IIf(value Is Nothing, "", value))
            lst.SetBounds(8, 76, 330, 170)
            btnOK.Text = "确定" : btnOK.SetBounds(180, 252, 75, 25) : btnOK.DialogResult = DialogResult.OK
            btnCancel.Text = "取消" : btnCancel.SetBounds(262, 252, 75, 25) : btnCancel.DialogResult = DialogResult.Cancel
            frm.AcceptButton = btnOK : frm.CancelButton = btnCancel
            frm.Controls.AddRange(New Control() {txt, lst, btnOK, btnCancel})
            ' context.Instance is the object being edited. It is excluded below so its own name is
            ' not offered, and with no context nothing is excluded.
            Dim self As Object = If(context Is Nothing, Nothing, context.Instance)
            ' The names come from the shared Designer.Current. With no current designer the list
            ' stays empty, but the text can still be typed.
            If NControls.Designer.Current IsNot Nothing Then
                For Each it As NControls.DrawItem.DrawItemBase In NControls.Designer.Current.Items
                    ' An item is listed only when its Name appears in FieldTypes and its
                    ' ControlName is not empty, so an empty FieldTypes array lists nothing.
                    If it IsNot self AndAlso Array.IndexOf(FieldTypes, it.Name) >= 0 AndAlso it.ControlName <> "" Then lst.Items.Add(it.ControlName)
                Next
            End If
            ' A double-click inserts the chosen name at the caret and replaces any selected text,
            ' so several names can be built into one expression.
            AddHandler lst.DoubleClick, Sub(s As Object, e As EventArgs)
                                            If lst.SelectedItem IsNot Nothing Then txt.SelectedText = lst.SelectedItem.ToString
                                        End Sub
            ' OK returns the text with outer whitespace trimmed. Cancel, closing the form, or an
            ' exception returns the value the editor was opened with.
            If frm.ShowDialog() = DialogResult.OK Then Return txt.Text.Trim
            Return value
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return value
        Finally
            frm.Dispose()
        End Try
    End Function
End Class

''' <summary>日期控件的表达式：只列出日期字段。</summary>
Public Class PropertyGridDateExpressionItem
    Inherits PropertyGridExpressionItem
    ''' <summary>
    ''' Only items whose Name is Date are offered.
    ''' </summary>
    Protected Overrides ReadOnly Property FieldTypes() As String()
        Get
            Return New String() {"Date"}
        End Get
    End Property
End Class

''' <summary>二维码内容的表达式：可取任何录入字段和标签。</summary>
Public Class PropertyGridQRCodeExpItem
    Inherits PropertyGridExpressionItem
    ''' <summary>
    ''' Adds Label and Check items to the five field types of the base list.
    ''' </summary>
    Protected Overrides ReadOnly Property FieldTypes() As String()
        Get
            Return New String() {"Edit", "DropDown", "Currency", "Split", "Date", "Label", "Check"}
        End Get
    End Property
End Class
