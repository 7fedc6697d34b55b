Partial Public Class SmMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    ''' <summary>
    ''' Declared WithEvents, so any part of SmMain can handle its events through Handles clauses.
    ''' </summary>
    Friend WithEvents ZuweisungLANSAFEN As System.Windows.Forms.ToolStripMenuItem
End Class
