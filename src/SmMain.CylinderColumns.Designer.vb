Partial Class SmMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKAutoId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZylinderNr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAnmerkung As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZylinderSort As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZylName As TORTERIO.TORTERIO_LinkColumn
    Friend WithEvents DataGridViewLinkColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZylLaenge As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFreieZyl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVergeben As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZugewiesenSchluessel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZugewieseneTuerZ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents zugPerse As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEditZylinder As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colZuweisen As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colZylTuer As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colZylTuerDelete As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents coZylinderDel As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colZylinderKopieren As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colDokumenteZylinder As TORTERIO.TORTERIO_LinkColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZAutoId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hlp As TORTERIO.BLL.TORTERIOHelpProvider
    Friend WithEvents cmnuBerichtPersSchlHistorie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bSchlSuche As System.Windows.Forms.Button
    Friend WithEvents cmnuBerichtAnlageSchlHistorie As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents chkShowAssigns As System.Windows.Forms.CheckBox
End Class
