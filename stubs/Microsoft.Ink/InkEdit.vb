' Stand-in for Microsoft.Ink.InkEdit (Tablet PC SDK): the pen text box, here a plain RichTextBox.
Public Class InkEdit
    Inherits RichTextBox
End Class
