' Gives Form1 a rich text box field; WithEvents lets Handles clauses catch its events.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox

End Class
