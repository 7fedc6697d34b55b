Partial Public Class SmMain
    Inherits ISH.PlugInLib.AbstractPlugInUC

    Friend WithEvents ZuweisungLANSAFEN As System.Windows.Forms.ToolStripMenuItem
End Class
