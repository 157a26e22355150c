''' <summary>
''' Rename, rotate or delete the picture of a slide. The OK and Cancel buttons carry their
''' DialogResult; the caller reads TextBox1 (the new name without extension) and the check boxes.
''' </summary>
Public Class RenameDialog

End Class
