' Declares SmMain, a plug-in user control derived from AbstractPlugInUC and registered through the
' PlugInInfo and SecurityInfo attributes, together with the state its members share. The security
' policies, the dock handle and a nullable time are ReadOnly, so only a declaration or a
' constructor can set them. The data source, data tables, child form references and report object
' are ordinary instance fields that start as Nothing. Two Shared fields hold one value for all
' instances at once, and the WithEvents fields are controls, grid columns and menu items that
' handlers can bind to with Handles clauses.
Imports System.ComponentModel
Imports XMLStructure
Imports DRARALIOSecure
Imports TORTERIO.XMLStructure.Main
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.BLL.DRARALIO.ColumnNames
Imports TORTERIO.BLL.DRARALIO.SchluesselMgmt.modSchluesselMgmt
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL
Imports Secure.Interface
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo

<PlugInInfo("Schlüsselmanagement", True, "Schlüsselmanagement", False, "", False)> _
<Global.TORTERIO.PlugInLib.SecurityInfo({"Schluessel"})> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SmMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC
    ''' <summary>
    ''' Unlike the fields below it, this one is not ReadOnly, so any member of the class can swap
    ''' the data source after construction.
    ''' </summary>
    Private m_datasource As TORTERIO.XMLStructure.TORTERIODataSource
    ''' <summary>
    ''' ReadOnly means only a declaration initializer or a constructor of SmMain can assign these
    ''' four policies; after that, each keeps the same reference.
    ''' </summary>
    Private ReadOnly m_SecPolicy As DRARALIOSecurityPolicy
    Private ReadOnly m_SecPolicySAAusRueckgabe As DRARALIOSecurityPolicy
    Private ReadOnly m_SecPolicyZylSchlnrAendern As DRARALIOSecurityPolicy
    Private ReadOnly m_SecPolicyBerichtPerson As DRARALIOSecurityPolicy
    ''' <summary>
    ''' Also ReadOnly. It holds a DockContent from the WeifenLuo docking library and cannot be
    ''' replaced once construction ends.
    ''' </summary>
    Private ReadOnly m_DockContentHandler As WeifenLuo.WinFormsUI.Docking.DockContent



    ''' <summary>
    ''' This is the same literal as the SecurityInfo attribute on the class, so changing one alone
    ''' makes the two names differ. Public Const values are copied into the code that reads them, so
    ''' callers must be recompiled after any change.
    ''' </summary>
    Public Const ProvidedName As String = "Schluessel"
    Public Const ProvidedNameSAAusgabeRueckgabe As String = "SchluesselmanagementSAAusRueckgabe"
    Public Const ProvidedNameZylSchlnrAendern As String = "SchluesselmanagementZylSchlAendern"
    Public Const ProvidedNameSchluesselAnzahlAendern As String = "SchluesselmanagementSchluesselAnzahlAendern"
    Public Const ProvidedNameBerichtPerson As String = "SchluesselmanagementBerichtPerson"
    Public Const ProvidedNameDoppelVergabePerson As String = "SchluesselmanagementDoppelVergabePerson"
    ''' <summary>
    ''' Public integer constants; like the strings above, their values are built into callers at
    ''' compile time.
    ''' </summary>
    Public Const DocCat As Integer = 1775
    Public Const Doc As Integer = 10
    Public Const DocZyl As Integer = 15
    Public Const DocKey As Integer = 20
    Private m_ReportUe As ReportUebersicht
    ''' <summary>
    ''' Both read Nothing until assigned. m_alteSAId keeps the combo's value with its own type, so
    ''' setting it back selects the same system.
    ''' </summary>
    Private m_alleTuerIds As String, m_alteSAId As Object
    Private m_AktuelleSpalte As Integer
    ''' <summary>
    ''' ReadOnly and nullable: HasValue stays False unless a constructor or initializer sets it, and
    ''' nothing can change it later.
    ''' </summary>
    Private ReadOnly m_lastKeytime As DateTime?
    Private m_FormTuerliste As SMZylinderTuerliste
    Private m_FormZylzuw As SMZylAnzeige
    Private m_FormKeyAnzeige As SMKeyAnzeige
    Private m_PlugInManager As TORTERIO.PlugInLib.PlugInManager
    ''' <summary>
    ''' One declaration gives all three tables the type DataTable; each is Nothing until assigned.
    ''' </summary>
    Private m_dtZ, m_dtK, m_dtPers As DataTable
    Private m_DataProvider As Schluesselmanagement.SMDataProvider
    ''' <summary>
    ''' Public and Shared, so one array serves every SmMain instance and any code can replace it; a
    ''' write from one instance is seen by all the others.
    ''' </summary>
    Public Shared m_SelRaumIDS As String()
    ''' <summary>
    ''' Also Shared and starting False, so its value carries over between instances of the control
    ''' for the life of the process.
    ''' </summary>
    Private Shared m_ShowAssignsChecked As Boolean
    Private tHistorie As FRaumhistorie


#Region " Windows Form Designer generated code "

    'Wird vom Komponenten-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields; assigning a new object to one detaches
    ''' its handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSAAutoId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridFilterBox2 As TORTERIO.DataGridFilterBox
    Friend WithEvents DataGridFilterBox3 As TORTERIO.DataGridFilterBox
    Friend WithEvents DataGridFilterBox4 As TORTERIO.DataGridFilterBox
    Friend WithEvents lbFilterFirma As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cmdVerwaltung As System.Windows.Forms.Button
    Friend WithEvents cmsVewaltung As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnSchluesselimportMusiktheater As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuImportMusik As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DataGridFilterBox1 As TORTERIO.DataGridFilterBox
    Friend WithEvents lbFilterZylinder As System.Windows.Forms.Label
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmsPrinter As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuTuerZuweisung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZuweisungIKG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdAusgabe As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdRueckgabe As System.Windows.Forms.Button
    Friend WithEvents cmnuBerichtSchlPers As ToolStripMenuItem
    Friend WithEvents cmnuRaumhistorie As ToolStripMenuItem
    Friend WithEvents cmnuReportUebersicht As ToolStripMenuItem
    Friend WithEvents cmnuReportKeys As ToolStripMenuItem
    Friend WithEvents cmnuKeysSA As ToolStripMenuItem
    Friend WithEvents cmnuSchluesselabgleich As ToolStripMenuItem
    Friend WithEvents colPnrId As DataGridViewTextBoxColumn
    Friend WithEvents colPersonalName As DataGridViewTextBoxColumn
    Friend WithEvents colPersonalSchlNr As DataGridViewTextBoxColumn
    Friend WithEvents colCkAusgabe As DataGridViewCheckBoxColumn
    Friend WithEvents colCkRueckgabe As DataGridViewCheckBoxColumn
    Friend WithEvents colCkDefekt As DataGridViewCheckBoxColumn
    Friend WithEvents colPersonalVergeben As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Image columns show a picture per cell instead of text or a check box; clicks on their cells
    ''' are raised as events of the DataGridView that holds them, not of the column itself.
    ''' </summary>
    Friend WithEvents colRueckgabe As DataGridViewImageColumn
    Friend WithEvents colPerWelchenRaum As DataGridViewImageColumn
    Friend WithEvents colKeyToPerson As DataGridViewImageColumn
    Friend WithEvents colCHKReservierung As DataGridViewCheckBoxColumn
    Friend WithEvents colCkPnrID As DataGridViewCheckBoxColumn
    Friend WithEvents fill As DataGridViewTextBoxColumn
    Friend WithEvents cmnuReservierteAusgeben As ToolStripMenuItem
    Friend WithEvents cmnuResEntfernen As ToolStripMenuItem
    Friend WithEvents cmnuZylnrAendern As ToolStripMenuItem
    ''' <summary>
    ''' These text and image columns are WithEvents fields too, so the same reassignment rule for
    ''' handlers applies to them.
    ''' </summary>
    Friend WithEvents colSelectedTuerID As DataGridViewTextBoxColumn
    Friend WithEvents colTuerIDInnen As DataGridViewTextBoxColumn
    Friend WithEvents colTuerIDAussen As DataGridViewTextBoxColumn
    Friend WithEvents colZylTuerID As DataGridViewTextBoxColumn
    Friend WithEvents colZylZylinderID As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewLinkColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents colDelZuweisung As DataGridViewImageColumn
    Friend WithEvents colZylFill As DataGridViewTextBoxColumn

#End Region

End Class
