''' <summary>
''' The rich-text box inside each ContentsBox. Contents_Template reaches a field's editor through
''' this type; the formatting itself is done by TextFormatting on the current editor.
''' </summary>
Public Class TextBoxWithFormatting
    Inherits System.Windows.Forms.RichTextBox
End Class
