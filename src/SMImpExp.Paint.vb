' Part of a form whose table layout panel Paint handler does nothing.
Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form

    Private Sub TableLayoutPanel1_Paint(sender As Object, e As PaintEventArgs) Handles TableLayoutPanel1.Paint


    End Sub
End Class
