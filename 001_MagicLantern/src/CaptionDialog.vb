''' <summary>
''' Caption text and point size for a slide. The OK and Cancel buttons carry their DialogResult,
''' which closes the dialog; the caller reads TextBox1 and NumericUpDown1.
''' </summary>
Public Class CaptionDialog

End Class
