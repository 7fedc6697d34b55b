Partial Class SmMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SmMain))
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle55 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle56 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle57 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle58 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle59 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle60 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle61 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle62 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle63 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panTop = New System.Windows.Forms.Panel()
        Me.cmnuSM = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HinzufuegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBoxSA = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.LeeresFormularAusgabe = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeeresFormularRückgabe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuSMZ = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HinzufuegenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBoxZyl = New System.Windows.Forms.ToolStripTextBox()
        Me.TuerlisteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbSchliessanlage = New System.Windows.Forms.ComboBox()
        Me.cmnuSMK = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuchenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBoxKey = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SchlüsselHervorhebeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSMF = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPagePersonal = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DataGridFilterBox3 = New TORTERIO.DataGridFilterBox()
        Me.dgPersonal = New TORTERIO.ADGV.AdvancedDataGridView()
        Me.colPnrId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPersonalName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPersonalSchlNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCkAusgabe = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colCkRueckgabe = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colCkDefekt = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colPersonalVergeben = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRueckgabe = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colPerWelchenRaum = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colKeyToPerson = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colCHKReservierung = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colCkPnrID = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.fill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuSMPer = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SuchenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBoxPer = New System.Windows.Forms.ToolStripTextBox()
        Me.PersonHervorhebenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersonHervorhebenTürenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuReservierteAusgeben = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuResEntfernen = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuReportKeys = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuReportUebersicht = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuKeysSA = New System.Windows.Forms.ToolStripMenuItem()
        Me.lbFilterPers = New System.Windows.Forms.Label()
        Me.cmdBestDrucken = New System.Windows.Forms.Button()
        Me.cmdKeine = New System.Windows.Forms.Button()
        Me.cmdAlle = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ckDefekt = New System.Windows.Forms.CheckBox()
        Me.ckRueckgabe = New System.Windows.Forms.CheckBox()
        Me.ckAusgabe = New System.Windows.Forms.CheckBox()
        Me.ckGruppieren = New System.Windows.Forms.CheckBox()
        Me.ckPerson = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPageFirmen = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ckHersteller = New System.Windows.Forms.CheckBox()
        Me.ckLieferant = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DataGridFilterBox4 = New TORTERIO.DataGridFilterBox()
        Me.dgFirma = New TORTERIO.TORTERIO_DataGridView()
        Me.colKategorie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKatId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFirmenName = New TORTERIO.TORTERIO_LinkColumn()
        Me.colFirmenadresse = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colfirmenPLZ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFirmenOrt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEditFirma = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colDelFirma = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFirmenAutoId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbFilterFirma = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TabPageSchluessel = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DataGridFilterBox2 = New TORTERIO.DataGridFilterBox()
        Me.dgSchluessel = New TORTERIO.ADGV.AdvancedDataGridView()
        Me.colKeyNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyName = New TORTERIO.TORTERIO_LinkColumn()
        Me.colKeyArt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyGesamt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyFrei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyVergeben = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyVerlust = New TORTERIO.TORTERIO_LinkColumn()
        Me.colKeyDefekt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyEdit = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colKeyPerZuweisen = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colKeyRueckgabe = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colKeySperrtWo = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colZuwKeyZyl = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colZugewiesenZylinder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZugewiesenePersonen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyDel = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colCopyKey = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colReport = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colUnterschluessel = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colDokumenteKey = New TORTERIO.TORTERIO_LinkColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKAutoId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbFilterKey = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabPageZylinder = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.dgZylinder = New TORTERIO.ADGV.AdvancedDataGridView()
        Me.colZylinderNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAnmerkung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZylinderSort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZylName = New TORTERIO.TORTERIO_LinkColumn()
        Me.DataGridViewLinkColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZylLaenge = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFreieZyl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVergeben = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZugewiesenSchluessel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZugewieseneTuerZ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.zugPerse = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEditZylinder = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colZuweisen = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colZylTuer = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colZylTuerDelete = New System.Windows.Forms.DataGridViewImageColumn()
        Me.coZylinderDel = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colZylinderKopieren = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colDokumenteZylinder = New TORTERIO.TORTERIO_LinkColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZAutoId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DataGridFilterBox1 = New TORTERIO.DataGridFilterBox()
        Me.lbFilterZylinder = New System.Windows.Forms.Label()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.dgSelectedTueren = New TORTERIO.TORTERIO_DataGridView()
        Me.colSelectedTuerID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTuerIDInnen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTuerIDAussen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgTuerZylinder = New TORTERIO.TORTERIO_DataGridView()
        Me.colZylTuerID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZylZylinderID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewLinkColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDelZuweisung = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colZylFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuZoomto = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZoomZurTuerFensterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPageAnlage = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DataGridFilterBox5 = New TORTERIO.DataGridFilterBox()
        Me.dgAnlagen = New TORTERIO.ADGV.AdvancedDataGridView()
        Me.colSANr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSALiegId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSAName = New TORTERIO.TORTERIO_LinkColumn()
        Me.colSAWirtschaftskoerper = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colObjId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coldel = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colDokumente = New TORTERIO.TORTERIO_LinkColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSAAutoId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.cmdImpExp = New System.Windows.Forms.Button()
        Me.lblRights = New System.Windows.Forms.Label()
        Me.cmdReload = New System.Windows.Forms.Button()
        Me.cmdHervorhebungLoeschen = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn41 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn42 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdVerwaltung = New System.Windows.Forms.Button()
        Me.cmsVewaltung = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuZylnrAendern = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnSchluesselimportMusiktheater = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuImportMusik = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZuweisungLANSAFEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchlüsselimportZuweisungZylinderTürIKValsazaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSchluesselabgleich = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AnazhlDesEigenschaftenexportesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdVerwaltungAnzahlPublish = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmsPrinter = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuTuerZuweisung = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuBerichtSchlPers = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuBerichtAnlageSchlHistorie = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuBerichtPersSchlHistorie = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRaumhistorie = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdRueckgabe = New System.Windows.Forms.Button()
        Me.cmdAusgabe = New System.Windows.Forms.Button()
        Me.bSchlSuche = New System.Windows.Forms.Button()
        Me.chkShowinaktive = New System.Windows.Forms.CheckBox()
        Me.chkShowAssigns = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider()
        Me.cmnuSM.SuspendLayout()
        Me.cmnuSMZ.SuspendLayout()
        Me.cmnuSMK.SuspendLayout()
        Me.cmnuSMF.SuspendLayout()
        Me.TabPagePersonal.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        CType(Me.dgPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuSMPer.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.TabPageFirmen.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        CType(Me.dgFirma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSchluessel.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.dgSchluessel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageZylinder.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.dgZylinder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dgSelectedTueren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTuerZylinder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuZoomto.SuspendLayout()
        Me.TabPageAnlage.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        CType(Me.dgAnlagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.cmsVewaltung.SuspendLayout()
        Me.cmsPrinter.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Schließanlage :"
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.SystemColors.Window
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(1035, 60)
        Me.panTop.TabIndex = 2
        '
        'cmnuSM
        '
        Me.cmnuSM.ImageScalingSize = New System.Drawing.Size(DocKey, DocKey)
        Me.cmnuSM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HinzufuegenToolStripMenuItem, Me.ToolStripMenuItem4, Me.ToolStripTextBoxSA, Me.ToolStripSeparator5, Me.LeeresFormularAusgabe, Me.LeeresFormularRückgabe})
        Me.cmnuSM.Name = "cmnSM"
        Me.cmnuSM.Size = New System.Drawing.Size(222, 123)
        '
        'HinzufuegenToolStripMenuItem
        '
        Me.HinzufuegenToolStripMenuItem.Name = "HinzufuegenToolStripMenuItem"
        Me.HinzufuegenToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.HinzufuegenToolStripMenuItem.Text = "Hinzufügen"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuItem4.Text = "Suchen"
        '
        'ToolStripTextBoxSA
        '
        Me.ToolStripTextBoxSA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolStripTextBoxSA.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBoxSA.Name = "ToolStripTextBoxSA"
        Me.ToolStripTextBoxSA.Size = New System.Drawing.Size(100, 23)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(218, 6)
        '
        'LeeresFormularAusgabe
        '
        Me.LeeresFormularAusgabe.Name = "LeeresFormularAusgabe"
        Me.LeeresFormularAusgabe.Size = New System.Drawing.Size(221, 22)
        Me.LeeresFormularAusgabe.Text = "Leeres Formular (Ausgabe)"
        '
        'LeeresFormularRückgabe
        '
        Me.LeeresFormularRückgabe.Name = "LeeresFormularRückgabe"
        Me.LeeresFormularRückgabe.Size = New System.Drawing.Size(221, 22)
        Me.LeeresFormularRückgabe.Text = "Leeres Formular (Rückgabe)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        '
        'cmnuSMZ
        '
        Me.cmnuSMZ.ImageScalingSize = New System.Drawing.Size(DocKey, DocKey)
        Me.cmnuSMZ.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HinzufuegenToolStripMenuItem1, Me.ToolStripMenuItem3, Me.ToolStripTextBoxZyl, Me.ToolStripSeparator1, Me.TuerlisteToolStripMenuItem})
        Me.cmnuSMZ.Name = "cmnuSMZ"
        Me.cmnuSMZ.Size = New System.Drawing.Size(161, 101)
        '
        'HinzufuegenToolStripMenuItem1
        '
        Me.HinzufuegenToolStripMenuItem1.Name = "HinzufuegenToolStripMenuItem1"
        Me.HinzufuegenToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.HinzufuegenToolStripMenuItem1.Text = "Hinzufügen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem3.Text = "Suchen"
        '
        'ToolStripTextBoxZyl
        '
        Me.ToolStripTextBoxZyl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolStripTextBoxZyl.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBoxZyl.Name = "ToolStripTextBoxZyl"
        Me.ToolStripTextBoxZyl.Size = New System.Drawing.Size(100, 23)
        '
        'TuerlisteToolStripMenuItem
        '
        Me.TuerlisteToolStripMenuItem.Name = "TuerlisteToolStripMenuItem"
        Me.TuerlisteToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.TuerlisteToolStripMenuItem.Text = "Türliste"
        '
        'cbSchliessanlage
        '
        Me.cbSchliessanlage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSchliessanlage.FormattingEnabled = True
        Me.cbSchliessanlage.Location = New System.Drawing.Point(91, 83)
        Me.cbSchliessanlage.Name = "cbSchliessanlage"
        Me.cbSchliessanlage.Size = New System.Drawing.Size(325, 21)
        Me.cbSchliessanlage.TabIndex = 3
        '
        'cmnuSMK
        '
        Me.cmnuSMK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmnuSMK.ImageScalingSize = New System.Drawing.Size(DocKey, DocKey)
        Me.cmnuSMK.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.SuchenToolStripMenuItem, Me.ToolStripTextBoxKey, Me.ToolStripSeparator2, Me.SchlüsselHervorhebeToolStripMenuItem})
        Me.cmnuSMK.Name = "cmnuSMK"
        Me.cmnuSMK.Size = New System.Drawing.Size(183, 101)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.ToolStripMenuItem1.Text = "Hinzufügen"
        '
        'SuchenToolStripMenuItem
        '
        Me.SuchenToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuchenToolStripMenuItem.Name = "SuchenToolStripMenuItem"
        Me.SuchenToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.SuchenToolStripMenuItem.Text = "Suchen"
        '
        'ToolStripTextBoxKey
        '
        Me.ToolStripTextBoxKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolStripTextBoxKey.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBoxKey.Name = "ToolStripTextBoxKey"
        Me.ToolStripTextBoxKey.Size = New System.Drawing.Size(100, 23)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(179, 6)
        '
        'SchlüsselHervorhebeToolStripMenuItem
        '
        Me.SchlüsselHervorhebeToolStripMenuItem.Name = "SchlüsselHervorhebeToolStripMenuItem"
        Me.SchlüsselHervorhebeToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.SchlüsselHervorhebeToolStripMenuItem.Text = "Schlüssel hervorheben"
        '
        'cmnuSMF
        '
        Me.cmnuSMF.ImageScalingSize = New System.Drawing.Size(DocKey, DocKey)
        Me.cmnuSMF.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2})
        Me.cmnuSMF.Name = "cmnuSMF"
        Me.cmnuSMF.Size = New System.Drawing.Size(137, 26)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem2.Text = "Hinzufügen"
        '
        'TabPagePersonal
        '
        Me.TabPagePersonal.BackColor = System.Drawing.SystemColors.Window
        Me.TabPagePersonal.Controls.Add(Me.TableLayoutPanel4)
        Me.TabPagePersonal.Controls.Add(Me.FlowLayoutPanel6)
        Me.TabPagePersonal.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePersonal.Name = "TabPagePersonal"
        Me.TabPagePersonal.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPagePersonal.Size = New System.Drawing.Size(1021, 586)
        Me.TabPagePersonal.TabIndex = 4
        Me.TabPagePersonal.Text = "Personal"
        Me.TabPagePersonal.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.995074!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 93.00493!))
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel3, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel8, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.dgPersonal, 0, 2)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(1015, 580)
        Me.TableLayoutPanel4.TabIndex = 159
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.DataGridFilterBox3)
        Me.FlowLayoutPanel3.Controls.Add(Me.lbFilterPers)
        Me.FlowLayoutPanel3.Controls.Add(Me.cmdBestDrucken)
        Me.FlowLayoutPanel3.Controls.Add(Me.cmdKeine)
        Me.FlowLayoutPanel3.Controls.Add(Me.cmdAlle)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(71, 0)
        Me.FlowLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(944, 28)
        Me.FlowLayoutPanel3.TabIndex = 155
        '
        'DataGridFilterBox3
        '
        Me.DataGridFilterBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox3.Datagrid = Me.dgPersonal
        Me.DataGridFilterBox3.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox3.FilterDelay = 250
        Me.DataGridFilterBox3.FilterLabel = Me.lbFilterPers
        Me.DataGridFilterBox3.FilterPrefix = Nothing
        Me.DataGridFilterBox3.FilterPrefixOr = False
        Me.DataGridFilterBox3.Location = New System.Drawing.Point(747, 0)
        Me.DataGridFilterBox3.ManualFilter = Nothing
        Me.DataGridFilterBox3.ManualFilterOr = False
        Me.DataGridFilterBox3.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridFilterBox3.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox3.Name = "DataGridFilterBox3"
        Me.DataGridFilterBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DataGridFilterBox3.SetFiltertext = ""
        Me.DataGridFilterBox3.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox3.TabIndex = 154
        '
        'dgPersonal
        '
        Me.dgPersonal.AllowUserToAddRows = False
        Me.dgPersonal.AllowUserToDeleteRows = False
        Me.dgPersonal.AllowUserToResizeRows = False
        Me.dgPersonal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPersonal.BackgroundColor = System.Drawing.Color.White
        Me.dgPersonal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgPersonal.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgPersonal.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgPersonal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPersonal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPnrId, Me.colPersonalName, Me.colPersonalSchlNr, Me.colCkAusgabe, Me.colCkRueckgabe, Me.colCkDefekt, Me.colPersonalVergeben, Me.colRueckgabe, Me.colPerWelchenRaum, Me.colKeyToPerson, Me.colCHKReservierung, Me.colCkPnrID, Me.fill})
        Me.TableLayoutPanel4.SetColumnSpan(Me.dgPersonal, 2)
        Me.dgPersonal.ContextMenuStrip = Me.cmnuSMPer
        Me.dgPersonal.DefaultCellBehavior = TORTERIO.ADGV.ADGVColumnHeaderCellBehavior.Default
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle1.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle1.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPersonal.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgPersonal.DefaultDateTimeGrouping = TORTERIO.ADGV.ADGVFilterMenuDateTimeGrouping.Year
        Me.dgPersonal.EnableHeadersVisualStyles = False
        Me.dgPersonal.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgPersonal.GridColor = System.Drawing.Color.White
        Me.hlp.SetHelpKeyword(Me.dgPersonal, "keypersonal")
        Me.hlp.SetHelpNavigator(Me.dgPersonal, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgPersonal.Location = New System.Drawing.Point(0, 33)
        Me.dgPersonal.Margin = New System.Windows.Forms.Padding(0)
        Me.dgPersonal.MultiSelect = False
        Me.dgPersonal.Name = "dgPersonal"
        Me.dgPersonal.RowHeadersVisible = False
        Me.dgPersonal.RowHeadersWidth = 25
        Me.dgPersonal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPersonal.ShowEditingIcon = False
        Me.hlp.SetShowHelp(Me.dgPersonal, True)
        Me.dgPersonal.Size = New System.Drawing.Size(1015, 547)
        Me.dgPersonal.SortDescription = CType(resources.GetObject("dgPersonal.SortDescription"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dgPersonal.TabIndex = 6
        '
        'colPnrId
        '
        Me.colPnrId.DataPropertyName = "personal_id"
        Me.colPnrId.HeaderText = "PNR"
        Me.colPnrId.MinimumWidth = 24
        Me.colPnrId.Name = "colPnrId"
        Me.colPnrId.ReadOnly = True
        Me.colPnrId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colPnrId.Width = 50
        '
        'colPersonalName
        '
        Me.colPersonalName.DataPropertyName = "ident"
        DataGridViewCellStyle2.NullValue = "Person ist nicht mehr in der IPA Datenbank!"
        Me.colPersonalName.DefaultCellStyle = DataGridViewCellStyle2
        Me.colPersonalName.HeaderText = "Name"
        Me.colPersonalName.MinimumWidth = 24
        Me.colPersonalName.Name = "colPersonalName"
        Me.colPersonalName.ReadOnly = True
        Me.colPersonalName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPersonalName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colPersonalName.Width = 200
        '
        'colPersonalSchlNr
        '
        Me.colPersonalSchlNr.DataPropertyName = "SCHLNR"
        Me.colPersonalSchlNr.HeaderText = "SchlüsselNr."
        Me.colPersonalSchlNr.MinimumWidth = 24
        Me.colPersonalSchlNr.Name = "colPersonalSchlNr"
        Me.colPersonalSchlNr.ReadOnly = True
        Me.colPersonalSchlNr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colPersonalSchlNr.Visible = False
        '
        'colCkAusgabe
        '
        Me.colCkAusgabe.HeaderText = "Ausgabe"
        Me.colCkAusgabe.MinimumWidth = 24
        Me.colCkAusgabe.Name = "colCkAusgabe"
        Me.colCkAusgabe.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCkAusgabe.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colCkAusgabe.ToolTipText = "Ausgabeprotokoll"
        Me.colCkAusgabe.Visible = False
        Me.colCkAusgabe.Width = 70
        '
        'colCkRueckgabe
        '
        Me.colCkRueckgabe.HeaderText = "Rückgabe"
        Me.colCkRueckgabe.MinimumWidth = 24
        Me.colCkRueckgabe.Name = "colCkRueckgabe"
        Me.colCkRueckgabe.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCkRueckgabe.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colCkRueckgabe.ToolTipText = "Rückgabeprotokoll"
        Me.colCkRueckgabe.Visible = False
        Me.colCkRueckgabe.Width = 70
        '
        'colCkDefekt
        '
        Me.colCkDefekt.HeaderText = "Defekt"
        Me.colCkDefekt.MinimumWidth = 24
        Me.colCkDefekt.Name = "colCkDefekt"
        Me.colCkDefekt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colCkDefekt.ToolTipText = "Defektprotokoll"
        Me.colCkDefekt.Visible = False
        Me.colCkDefekt.Width = 70
        '
        'colPersonalVergeben
        '
        Me.colPersonalVergeben.DataPropertyName = "cnt"
        Me.colPersonalVergeben.HeaderText = "Vergeben"
        Me.colPersonalVergeben.MinimumWidth = 24
        Me.colPersonalVergeben.Name = "colPersonalVergeben"
        Me.colPersonalVergeben.ReadOnly = True
        Me.colPersonalVergeben.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colRueckgabe
        '
        Me.colRueckgabe.HeaderText = "Rückgabe"
        Me.colRueckgabe.Image = CType(resources.GetObject("colRueckgabe.Image"), System.Drawing.Image)
        Me.colRueckgabe.MinimumWidth = 24
        Me.colRueckgabe.Name = "colRueckgabe"
        Me.colRueckgabe.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colRueckgabe.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colRueckgabe.Width = 70
        '
        'colPerWelchenRaum
        '
        Me.colPerWelchenRaum.HeaderText = "Welche Tür(en) kann die Person sperren"
        Me.colPerWelchenRaum.Image = CType(resources.GetObject("colPerWelchenRaum.Image"), System.Drawing.Image)
        Me.colPerWelchenRaum.MinimumWidth = 24
        Me.colPerWelchenRaum.Name = "colPerWelchenRaum"
        Me.colPerWelchenRaum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colPerWelchenRaum.Width = 180
        '
        'colKeyToPerson
        '
        Me.colKeyToPerson.HeaderText = "Schlüssel an eine Person ausgeben"
        Me.colKeyToPerson.Image = CType(resources.GetObject("colKeyToPerson.Image"), System.Drawing.Image)
        Me.colKeyToPerson.MinimumWidth = 24
        Me.colKeyToPerson.Name = "colKeyToPerson"
        Me.colKeyToPerson.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyToPerson.Width = 120
        '
        'colCHKReservierung
        '
        Me.colCHKReservierung.DataPropertyName = "Reservierung"
        Me.colCHKReservierung.HeaderText = "Reservierung"
        Me.colCHKReservierung.MinimumWidth = 24
        Me.colCHKReservierung.Name = "colCHKReservierung"
        Me.colCHKReservierung.ReadOnly = True
        Me.colCHKReservierung.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCHKReservierung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colCkPnrID
        '
        Me.colCkPnrID.HeaderText = "Bestätigungen"
        Me.colCkPnrID.MinimumWidth = 24
        Me.colCkPnrID.Name = "colCkPnrID"
        Me.colCkPnrID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'fill
        '
        Me.fill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.fill.HeaderText = ""
        Me.fill.MinimumWidth = 24
        Me.fill.Name = "fill"
        Me.fill.ReadOnly = True
        Me.fill.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'cmnuSMPer
        '
        Me.cmnuSMPer.ImageScalingSize = New System.Drawing.Size(DocKey, DocKey)
        Me.cmnuSMPer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SuchenToolStripMenuItem1, Me.ToolStripTextBoxPer, Me.PersonHervorhebenToolStripMenuItem, Me.PersonHervorhebenTürenToolStripMenuItem, Me.cmnuReservierteAusgeben, Me.cmnuResEntfernen, Me.cmnuReportKeys, Me.cmnuKeysSA})
        Me.cmnuSMPer.Name = "cmnuSMPer"
        Me.cmnuSMPer.Size = New System.Drawing.Size(389, 211)
        '
        'SuchenToolStripMenuItem1
        '
        Me.SuchenToolStripMenuItem1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuchenToolStripMenuItem1.Name = "SuchenToolStripMenuItem1"
        Me.SuchenToolStripMenuItem1.Size = New System.Drawing.Size(388, 26)
        Me.SuchenToolStripMenuItem1.Text = "Suchen"
        '
        'ToolStripTextBoxPer
        '
        Me.ToolStripTextBoxPer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolStripTextBoxPer.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBoxPer.Name = "ToolStripTextBoxPer"
        Me.ToolStripTextBoxPer.Size = New System.Drawing.Size(100, 23)
        '
        'PersonHervorhebenToolStripMenuItem
        '
        Me.PersonHervorhebenToolStripMenuItem.Name = "PersonHervorhebenToolStripMenuItem"
        Me.PersonHervorhebenToolStripMenuItem.Size = New System.Drawing.Size(388, 26)
        Me.PersonHervorhebenToolStripMenuItem.Text = "Person hervorheben (Räume)"
        '
        'PersonHervorhebenTürenToolStripMenuItem
        '
        Me.PersonHervorhebenTürenToolStripMenuItem.Name = "PersonHervorhebenTürenToolStripMenuItem"
        Me.PersonHervorhebenTürenToolStripMenuItem.Size = New System.Drawing.Size(388, 26)
        Me.PersonHervorhebenTürenToolStripMenuItem.Text = "Person hervorheben (Türen)"
        '
        'cmnuReservierteAusgeben
        '
        Me.cmnuReservierteAusgeben.Name = "cmnuReservierteAusgeben"
        Me.cmnuReservierteAusgeben.Size = New System.Drawing.Size(388, 26)
        Me.cmnuReservierteAusgeben.Text = "Reservierte Schlüssel ausgeben (Alle Schließanlage)"
        '
        'cmnuResEntfernen
        '
        Me.cmnuResEntfernen.Name = "cmnuResEntfernen"
        Me.cmnuResEntfernen.Size = New System.Drawing.Size(388, 26)
        Me.cmnuResEntfernen.Text = "Reservierung entfernen"
        '
        'cmnuReportKeys
        '
        Me.cmnuReportKeys.Image = CType(resources.GetObject("cmnuReportKeys.Image"), System.Drawing.Image)
        Me.cmnuReportKeys.Name = "cmnuReportKeys"
        Me.cmnuReportKeys.Size = New System.Drawing.Size(388, 26)
        Me.cmnuReportKeys.Text = "Alle zugewiesenen Schlüssel"
        '
        'cmnuKeysSA
        '
        Me.cmnuKeysSA.Image = CType(resources.GetObject("cmnuKeysSA.Image"), System.Drawing.Image)
        Me.cmnuKeysSA.Name = "cmnuKeysSA"
        Me.cmnuKeysSA.Size = New System.Drawing.Size(388, 26)
        Me.cmnuKeysSA.Text = "Alle zugewiesenen Schlüssel (Schließanlagen übergreifend)"
        '
        'lbFilterPers
        '
        Me.lbFilterPers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFilterPers.AutoSize = True
        Me.lbFilterPers.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFilterPers.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbFilterPers.Location = New System.Drawing.Point(609, 2)
        Me.lbFilterPers.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.lbFilterPers.Name = "lbFilterPers"
        Me.lbFilterPers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbFilterPers.Size = New System.Drawing.Size(135, DocZyl)
        Me.lbFilterPers.TabIndex = 153
        Me.lbFilterPers.Text = "keine Daten gefunden!"
        '
        'cmdBestDrucken
        '
        Me.cmdBestDrucken.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdBestDrucken, "keypersonal")
        Me.hlp.SetHelpNavigator(Me.cmdBestDrucken, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdBestDrucken.Location = New System.Drawing.Point(147, 3)
        Me.cmdBestDrucken.Name = "cmdBestDrucken"
        Me.hlp.SetShowHelp(Me.cmdBestDrucken, True)
        Me.cmdBestDrucken.Size = New System.Drawing.Size(456, 23)
        Me.cmdBestDrucken.TabIndex = 9
        Me.cmdBestDrucken.Text = "Bestätigungen ausdrucken/Unterschlüssel bearbeiten/Erinnerungsdatum bearbeiten"
        Me.cmdBestDrucken.UseVisualStyleBackColor = True
        '
        'cmdKeine
        '
        Me.cmdKeine.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdKeine, "keypersonal")
        Me.hlp.SetHelpNavigator(Me.cmdKeine, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdKeine.Location = New System.Drawing.Point(41, 3)
        Me.cmdKeine.Name = "cmdKeine"
        Me.hlp.SetShowHelp(Me.cmdKeine, True)
        Me.cmdKeine.Size = New System.Drawing.Size(100, 23)
        Me.cmdKeine.TabIndex = DocZyl
        Me.cmdKeine.Text = "Keine Auswählen"
        Me.cmdKeine.UseVisualStyleBackColor = True
        '
        'cmdAlle
        '
        Me.cmdAlle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdAlle, "keypersonal")
        Me.hlp.SetHelpNavigator(Me.cmdAlle, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAlle.Location = New System.Drawing.Point(826, 32)
        Me.cmdAlle.Name = "cmdAlle"
        Me.hlp.SetShowHelp(Me.cmdAlle, True)
        Me.cmdAlle.Size = New System.Drawing.Size(115, 23)
        Me.cmdAlle.TabIndex = 14
        Me.cmdAlle.Text = "Alle Auswählen"
        Me.cmdAlle.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel8
        '
        Me.FlowLayoutPanel8.Controls.Add(Me.ckDefekt)
        Me.FlowLayoutPanel8.Controls.Add(Me.ckRueckgabe)
        Me.FlowLayoutPanel8.Controls.Add(Me.ckAusgabe)
        Me.FlowLayoutPanel8.Controls.Add(Me.ckGruppieren)
        Me.FlowLayoutPanel8.Controls.Add(Me.ckPerson)
        Me.FlowLayoutPanel8.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        Me.FlowLayoutPanel8.Size = New System.Drawing.Size(56, 22)
        Me.FlowLayoutPanel8.TabIndex = 160
        '
        'ckDefekt
        '
        Me.ckDefekt.AutoSize = True
        Me.ckDefekt.Location = New System.Drawing.Point(3, 3)
        Me.ckDefekt.Name = "ckDefekt"
        Me.ckDefekt.Size = New System.Drawing.Size(90, 17)
        Me.ckDefekt.TabIndex = 13
        Me.ckDefekt.Text = "Alle Defekten"
        Me.ckDefekt.UseVisualStyleBackColor = True
        Me.ckDefekt.Visible = False
        '
        'ckRueckgabe
        '
        Me.ckRueckgabe.AutoSize = True
        Me.ckRueckgabe.Location = New System.Drawing.Point(3, 26)
        Me.ckRueckgabe.Name = "ckRueckgabe"
        Me.ckRueckgabe.Size = New System.Drawing.Size(133, 17)
        Me.ckRueckgabe.TabIndex = 12
        Me.ckRueckgabe.Text = "Alle Rückgabescheine"
        Me.ckRueckgabe.UseVisualStyleBackColor = True
        Me.ckRueckgabe.Visible = False
        '
        'ckAusgabe
        '
        Me.ckAusgabe.AutoSize = True
        Me.ckAusgabe.Location = New System.Drawing.Point(3, 49)
        Me.ckAusgabe.Name = "ckAusgabe"
        Me.ckAusgabe.Size = New System.Drawing.Size(128, 17)
        Me.ckAusgabe.TabIndex = 11
        Me.ckAusgabe.Text = "Alle Ausgabescheine "
        Me.ckAusgabe.UseVisualStyleBackColor = True
        Me.ckAusgabe.Visible = False
        '
        'ckGruppieren
        '
        Me.ckGruppieren.AutoSize = True
        Me.ckGruppieren.Location = New System.Drawing.Point(3, 72)
        Me.ckGruppieren.Name = "ckGruppieren"
        Me.ckGruppieren.Size = New System.Drawing.Size(129, 17)
        Me.ckGruppieren.TabIndex = Doc
        Me.ckGruppieren.Text = "nach PNR gruppieren"
        Me.ckGruppieren.UseVisualStyleBackColor = True
        Me.ckGruppieren.Visible = False
        '
        'ckPerson
        '
        Me.ckPerson.AutoSize = True
        Me.hlp.SetHelpKeyword(Me.ckPerson, "keypersonal")
        Me.hlp.SetHelpNavigator(Me.ckPerson, System.Windows.Forms.HelpNavigator.Topic)
        Me.ckPerson.Location = New System.Drawing.Point(3, 95)
        Me.ckPerson.Name = "ckPerson"
        Me.hlp.SetShowHelp(Me.ckPerson, True)
        Me.ckPerson.Size = New System.Drawing.Size(163, 17)
        Me.ckPerson.TabIndex = 7
        Me.ckPerson.Text = "Personen aufgeteilt anzeigen"
        Me.ckPerson.UseVisualStyleBackColor = True
        Me.ckPerson.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel4.SetColumnSpan(Me.Panel2, 2)
        Me.Panel2.Location = New System.Drawing.Point(2, 30)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1011, 1)
        Me.Panel2.TabIndex = 158
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel6.Controls.Add(Me.Label4)
        Me.FlowLayoutPanel6.Controls.Add(Me.Panel6)
        Me.FlowLayoutPanel6.Controls.Add(Me.Label3)
        Me.FlowLayoutPanel6.Controls.Add(Me.Panel5)
        Me.FlowLayoutPanel6.Controls.Add(Me.Label6)
        Me.FlowLayoutPanel6.Controls.Add(Me.Label5)
        Me.FlowLayoutPanel6.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(312, 553)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(703, 33)
        Me.FlowLayoutPanel6.TabIndex = 157
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(370, 8)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(330, 13)
        Me.Label4.TabIndex = 158
        Me.Label4.Text = "Abwesende Benutzer (die noch länger als ein Monat abwesend sind)"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.LightGreen
        Me.Panel6.Location = New System.Drawing.Point(342, 5)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(22, 19)
        Me.Panel6.TabIndex = 157
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(246, 8)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 156
        Me.Label3.Text = "Inaktive Benutzer"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.LightBlue
        Me.Panel5.Location = New System.Drawing.Point(218, 5)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(22, 19)
        Me.Panel5.TabIndex = 155
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(122, 8)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 8, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 160
        Me.Label6.Text = " = externe Person"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(64, 8)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 159
        Me.Label5.Text = "rote Schrift"
        '
        'TabPageFirmen
        '
        Me.TabPageFirmen.BackColor = System.Drawing.SystemColors.Window
        Me.TabPageFirmen.Controls.Add(Me.TableLayoutPanel5)
        Me.TabPageFirmen.Location = New System.Drawing.Point(4, 22)
        Me.TabPageFirmen.Name = "TabPageFirmen"
        Me.TabPageFirmen.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageFirmen.Size = New System.Drawing.Size(1021, 586)
        Me.TabPageFirmen.TabIndex = 3
        Me.TabPageFirmen.Text = "Firmen"
        Me.TabPageFirmen.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.FlowLayoutPanel9, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.FlowLayoutPanel5, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.dgFirma, 0, 2)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 3
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(1015, 580)
        Me.TableLayoutPanel5.TabIndex = 159
        '
        'FlowLayoutPanel9
        '
        Me.FlowLayoutPanel9.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel9.Controls.Add(Me.ckHersteller)
        Me.FlowLayoutPanel9.Controls.Add(Me.ckLieferant)
        Me.FlowLayoutPanel9.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel9.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        Me.FlowLayoutPanel9.Size = New System.Drawing.Size(424, 28)
        Me.FlowLayoutPanel9.TabIndex = 160
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 5)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(207, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Welche Kategorie wollen Sie angezeigen :"
        '
        'ckHersteller
        '
        Me.ckHersteller.Appearance = System.Windows.Forms.Appearance.Button
        Me.ckHersteller.AutoSize = True
        Me.ckHersteller.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hlp.SetHelpKeyword(Me.ckHersteller, "keyhersteller")
        Me.hlp.SetHelpNavigator(Me.ckHersteller, System.Windows.Forms.HelpNavigator.Topic)
        Me.ckHersteller.Location = New System.Drawing.Point(216, 3)
        Me.ckHersteller.Name = "ckHersteller"
        Me.hlp.SetShowHelp(Me.ckHersteller, True)
        Me.ckHersteller.Size = New System.Drawing.Size(61, 23)
        Me.ckHersteller.TabIndex = 5
        Me.ckHersteller.Text = "Hersteller"
        Me.ckHersteller.UseVisualStyleBackColor = False
        '
        'ckLieferant
        '
        Me.ckLieferant.Appearance = System.Windows.Forms.Appearance.Button
        Me.ckLieferant.AutoSize = True
        Me.ckLieferant.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hlp.SetHelpKeyword(Me.ckLieferant, "keyhersteller")
        Me.hlp.SetHelpNavigator(Me.ckLieferant, System.Windows.Forms.HelpNavigator.Topic)
        Me.ckLieferant.Location = New System.Drawing.Point(283, 3)
        Me.ckLieferant.Name = "ckLieferant"
        Me.hlp.SetShowHelp(Me.ckLieferant, True)
        Me.ckLieferant.Size = New System.Drawing.Size(58, 23)
        Me.ckLieferant.TabIndex = 6
        Me.ckLieferant.Text = "Lieferant"
        Me.ckLieferant.UseVisualStyleBackColor = False
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel5.Controls.Add(Me.DataGridFilterBox4)
        Me.FlowLayoutPanel5.Controls.Add(Me.lbFilterFirma)
        Me.FlowLayoutPanel5.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(647, 0)
        Me.FlowLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(368, 28)
        Me.FlowLayoutPanel5.TabIndex = 156
        '
        'DataGridFilterBox4
        '
        Me.DataGridFilterBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox4.Datagrid = Me.dgFirma
        Me.DataGridFilterBox4.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox4.FilterDelay = 520
        Me.DataGridFilterBox4.FilterLabel = Me.lbFilterFirma
        Me.DataGridFilterBox4.FilterPrefix = Nothing
        Me.DataGridFilterBox4.FilterPrefixOr = False
        Me.DataGridFilterBox4.Location = New System.Drawing.Point(171, 0)
        Me.DataGridFilterBox4.ManualFilter = Nothing
        Me.DataGridFilterBox4.ManualFilterOr = False
        Me.DataGridFilterBox4.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridFilterBox4.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox4.Name = "DataGridFilterBox4"
        Me.DataGridFilterBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DataGridFilterBox4.SetFiltertext = ""
        Me.DataGridFilterBox4.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox4.TabIndex = 9
        '
        'dgFirma
        '
        Me.dgFirma.AllowUserToAddRows = False
        Me.dgFirma.AllowUserToDeleteRows = False
        Me.dgFirma.AllowUserToResizeRows = False
        Me.dgFirma.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFirma.BackgroundColor = System.Drawing.Color.White
        Me.dgFirma.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgFirma.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgFirma.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgFirma.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFirma.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKategorie, Me.colKatId, Me.colFirmenName, Me.colFirmenadresse, Me.colfirmenPLZ, Me.colFirmenOrt, Me.colEditFirma, Me.colDelFirma, Me.DataGridViewTextBoxColumn10, Me.colFirmenAutoId})
        Me.TableLayoutPanel5.SetColumnSpan(Me.dgFirma, 2)
        Me.dgFirma.ContextMenuStrip = Me.cmnuSMF
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle31.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle31.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFirma.DefaultCellStyle = DataGridViewCellStyle31
        Me.dgFirma.EnableHeadersVisualStyles = False
        Me.dgFirma.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgFirma.GridColor = System.Drawing.Color.White
        Me.hlp.SetHelpKeyword(Me.dgFirma, "keyhersteller")
        Me.hlp.SetHelpNavigator(Me.dgFirma, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgFirma.Location = New System.Drawing.Point(0, 33)
        Me.dgFirma.Margin = New System.Windows.Forms.Padding(0)
        Me.dgFirma.MultiSelect = False
        Me.dgFirma.Name = "dgFirma"
        Me.dgFirma.RowHeadersVisible = False
        Me.dgFirma.RowHeadersWidth = 25
        Me.dgFirma.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgFirma.ShowEditingIcon = False
        Me.hlp.SetShowHelp(Me.dgFirma, True)
        Me.dgFirma.Size = New System.Drawing.Size(1015, 547)
        Me.dgFirma.TabIndex = 4
        '
        'colKategorie
        '
        Me.colKategorie.DataPropertyName = "kategorie"
        Me.colKategorie.HeaderText = "Kategorie"
        Me.colKategorie.Name = "colKategorie"
        Me.colKategorie.ReadOnly = True
        Me.colKategorie.Visible = False
        '
        'colKatId
        '
        Me.colKatId.DataPropertyName = "Id"
        Me.colKatId.HeaderText = "ID"
        Me.colKatId.Name = "colKatId"
        Me.colKatId.ReadOnly = True
        Me.colKatId.Visible = False
        '
        'colFirmenName
        '
        Me.colFirmenName.DataPropertyName = "name"
        Me.colFirmenName.HeaderText = "Name"
        Me.colFirmenName.Name = "colFirmenName"
        Me.colFirmenName.ReadOnly = True
        Me.colFirmenName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colFirmenName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colFirmenName.Width = 200
        '
        'colFirmenadresse
        '
        Me.colFirmenadresse.DataPropertyName = "adresse"
        DataGridViewCellStyle32.NullValue = "**ND**"
        Me.colFirmenadresse.DefaultCellStyle = DataGridViewCellStyle32
        Me.colFirmenadresse.HeaderText = "Adresse"
        Me.colFirmenadresse.Name = "colFirmenadresse"
        Me.colFirmenadresse.ReadOnly = True
        Me.colFirmenadresse.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colFirmenadresse.Width = 250
        '
        'colfirmenPLZ
        '
        Me.colfirmenPLZ.DataPropertyName = "plz"
        Me.colfirmenPLZ.HeaderText = "PLZ"
        Me.colfirmenPLZ.Name = "colfirmenPLZ"
        Me.colfirmenPLZ.ReadOnly = True
        Me.colfirmenPLZ.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colfirmenPLZ.Width = 50
        '
        'colFirmenOrt
        '
        Me.colFirmenOrt.DataPropertyName = "ort"
        Me.colFirmenOrt.HeaderText = "Ort"
        Me.colFirmenOrt.Name = "colFirmenOrt"
        Me.colFirmenOrt.ReadOnly = True
        Me.colFirmenOrt.Width = 200
        '
        'colEditFirma
        '
        Me.colEditFirma.FillWeight = 25.0!
        Me.colEditFirma.HeaderText = ""
        Me.colEditFirma.Image = CType(resources.GetObject("colEditFirma.Image"), System.Drawing.Image)
        Me.colEditFirma.Name = "colEditFirma"
        Me.colEditFirma.Visible = False
        Me.colEditFirma.Width = 25
        '
        'colDelFirma
        '
        Me.colDelFirma.HeaderText = ""
        Me.colDelFirma.Image = CType(resources.GetObject("colDelFirma.Image"), System.Drawing.Image)
        Me.colDelFirma.Name = "colDelFirma"
        Me.colDelFirma.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDelFirma.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colDelFirma.Width = 25
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "Zylinderart"
        DataGridViewCellStyle33.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle33
        Me.DataGridViewTextBoxColumn10.HeaderText = ""
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'colFirmenAutoId
        '
        Me.colFirmenAutoId.DataPropertyName = "ID"
        Me.colFirmenAutoId.HeaderText = ""
        Me.colFirmenAutoId.Name = "colFirmenAutoId"
        Me.colFirmenAutoId.Visible = False
        '
        'lbFilterFirma
        '
        Me.lbFilterFirma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFilterFirma.AutoSize = True
        Me.lbFilterFirma.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFilterFirma.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbFilterFirma.Location = New System.Drawing.Point(33, 2)
        Me.lbFilterFirma.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.lbFilterFirma.Name = "lbFilterFirma"
        Me.lbFilterFirma.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbFilterFirma.Size = New System.Drawing.Size(135, DocZyl)
        Me.lbFilterFirma.TabIndex = 154
        Me.lbFilterFirma.Text = "keine Daten gefunden!"
        '
        'Panel3
        '
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel5.SetColumnSpan(Me.Panel3, 2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(2, 30)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1011, 1)
        Me.Panel3.TabIndex = 158
        '
        'TabPageSchluessel
        '
        Me.TabPageSchluessel.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPageSchluessel.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSchluessel.Name = "TabPageSchluessel"
        Me.TabPageSchluessel.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSchluessel.Size = New System.Drawing.Size(1021, 586)
        Me.TabPageSchluessel.TabIndex = 2
        Me.TabPageSchluessel.Text = "Schlüssel"
        Me.TabPageSchluessel.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.dgSchluessel, 0, 2)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1015, 580)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.Controls.Add(Me.DataGridFilterBox2)
        Me.FlowLayoutPanel2.Controls.Add(Me.lbFilterKey)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(507, 0)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(508, 26)
        Me.FlowLayoutPanel2.TabIndex = 154
        '
        'DataGridFilterBox2
        '
        Me.DataGridFilterBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox2.Datagrid = Me.dgSchluessel
        Me.DataGridFilterBox2.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox2.FilterDelay = 250
        Me.DataGridFilterBox2.FilterLabel = Me.lbFilterKey
        Me.DataGridFilterBox2.FilterPrefix = Nothing
        Me.DataGridFilterBox2.FilterPrefixOr = False
        Me.DataGridFilterBox2.Location = New System.Drawing.Point(311, 0)
        Me.DataGridFilterBox2.ManualFilter = Nothing
        Me.DataGridFilterBox2.ManualFilterOr = False
        Me.DataGridFilterBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridFilterBox2.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox2.Name = "DataGridFilterBox2"
        Me.DataGridFilterBox2.SetFiltertext = ""
        Me.DataGridFilterBox2.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox2.TabIndex = 153
        '
        'dgSchluessel
        '
        Me.dgSchluessel.AllowUserToAddRows = False
        Me.dgSchluessel.AllowUserToDeleteRows = False
        Me.dgSchluessel.AllowUserToResizeRows = False
        Me.dgSchluessel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSchluessel.BackgroundColor = System.Drawing.Color.White
        Me.dgSchluessel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgSchluessel.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgSchluessel.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgSchluessel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSchluessel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKeyNr, Me.colKeyName, Me.colKeyArt, Me.colKeyGesamt, Me.colKeyFrei, Me.colKeyVergeben, Me.colKeyVerlust, Me.colKeyDefekt, Me.colKeyEdit, Me.colKeyPerZuweisen, Me.colKeyRueckgabe, Me.colKeySperrtWo, Me.colZuwKeyZyl, Me.colZugewiesenZylinder, Me.colZugewiesenePersonen, Me.colKeyDel, Me.colCopyKey, Me.colReport, Me.colUnterschluessel, Me.colDokumenteKey, Me.DataGridViewTextBoxColumn11, Me.colKAutoId})
        Me.TableLayoutPanel2.SetColumnSpan(Me.dgSchluessel, 2)
        Me.dgSchluessel.ContextMenuStrip = Me.cmnuSMK
        Me.dgSchluessel.DefaultCellBehavior = TORTERIO.ADGV.ADGVColumnHeaderCellBehavior.Default
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle34.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle34.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle34.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle34.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSchluessel.DefaultCellStyle = DataGridViewCellStyle34
        Me.dgSchluessel.DefaultDateTimeGrouping = TORTERIO.ADGV.ADGVFilterMenuDateTimeGrouping.Year
        Me.dgSchluessel.EnableHeadersVisualStyles = False
        Me.dgSchluessel.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgSchluessel.GridColor = System.Drawing.Color.White
        Me.hlp.SetHelpKeyword(Me.dgSchluessel, "keysmedit")
        Me.hlp.SetHelpNavigator(Me.dgSchluessel, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgSchluessel.Location = New System.Drawing.Point(0, 33)
        Me.dgSchluessel.Margin = New System.Windows.Forms.Padding(0)
        Me.dgSchluessel.MultiSelect = False
        Me.dgSchluessel.Name = "dgSchluessel"
        Me.dgSchluessel.RowHeadersVisible = False
        Me.dgSchluessel.RowHeadersWidth = 25
        Me.dgSchluessel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgSchluessel.ShowEditingIcon = False
        Me.hlp.SetShowHelp(Me.dgSchluessel, True)
        Me.dgSchluessel.Size = New System.Drawing.Size(1015, 547)
        Me.dgSchluessel.SortDescription = CType(resources.GetObject("dgSchluessel.SortDescription"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dgSchluessel.TabIndex = 3
        '
        'colKeyNr
        '
        Me.colKeyNr.DataPropertyName = "Schluessel_nr"
        Me.colKeyNr.HeaderText = "Schlüssel-Nr"
        Me.colKeyNr.MinimumWidth = 24
        Me.colKeyNr.Name = "colKeyNr"
        Me.colKeyNr.ReadOnly = True
        Me.colKeyNr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyNr.Width = 85
        '
        'colKeyName
        '
        Me.colKeyName.DataPropertyName = "schl_name"
        Me.colKeyName.HeaderText = "Schlüsselname"
        Me.colKeyName.MinimumWidth = 24
        Me.colKeyName.Name = "colKeyName"
        Me.colKeyName.ReadOnly = True
        Me.colKeyName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKeyName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyName.Width = 150
        '
        'colKeyArt
        '
        Me.colKeyArt.DataPropertyName = "art"
        DataGridViewCellStyle35.NullValue = "**ND**"
        Me.colKeyArt.DefaultCellStyle = DataGridViewCellStyle35
        Me.colKeyArt.HeaderText = "Art"
        Me.colKeyArt.MinimumWidth = 24
        Me.colKeyArt.Name = "colKeyArt"
        Me.colKeyArt.ReadOnly = True
        Me.colKeyArt.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKeyArt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyArt.Width = 70
        '
        'colKeyGesamt
        '
        Me.colKeyGesamt.DataPropertyName = "schl_anzahl"
        DataGridViewCellStyle36.NullValue = "0"
        Me.colKeyGesamt.DefaultCellStyle = DataGridViewCellStyle36
        Me.colKeyGesamt.HeaderText = "Gesamt"
        Me.colKeyGesamt.MinimumWidth = 24
        Me.colKeyGesamt.Name = "colKeyGesamt"
        Me.colKeyGesamt.ReadOnly = True
        Me.colKeyGesamt.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKeyGesamt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyGesamt.Width = 70
        '
        'colKeyFrei
        '
        Me.colKeyFrei.DataPropertyName = "freie_schluessel"
        DataGridViewCellStyle37.NullValue = "0"
        Me.colKeyFrei.DefaultCellStyle = DataGridViewCellStyle37
        Me.colKeyFrei.HeaderText = "Frei"
        Me.colKeyFrei.MinimumWidth = 24
        Me.colKeyFrei.Name = "colKeyFrei"
        Me.colKeyFrei.ReadOnly = True
        Me.colKeyFrei.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyFrei.Width = 55
        '
        'colKeyVergeben
        '
        Me.colKeyVergeben.DataPropertyName = "ver_key"
        DataGridViewCellStyle38.NullValue = "0"
        Me.colKeyVergeben.DefaultCellStyle = DataGridViewCellStyle38
        Me.colKeyVergeben.HeaderText = "Vergeben"
        Me.colKeyVergeben.MinimumWidth = 24
        Me.colKeyVergeben.Name = "colKeyVergeben"
        Me.colKeyVergeben.ReadOnly = True
        Me.colKeyVergeben.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyVergeben.Width = 85
        '
        'colKeyVerlust
        '
        Me.colKeyVerlust.DataPropertyName = "schl_verlust"
        DataGridViewCellStyle39.NullValue = "0"
        Me.colKeyVerlust.DefaultCellStyle = DataGridViewCellStyle39
        Me.colKeyVerlust.HeaderText = "Verlust"
        Me.colKeyVerlust.MinimumWidth = 24
        Me.colKeyVerlust.Name = "colKeyVerlust"
        Me.colKeyVerlust.ReadOnly = True
        Me.colKeyVerlust.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKeyVerlust.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyVerlust.Width = 65
        '
        'colKeyDefekt
        '
        Me.colKeyDefekt.DataPropertyName = "schl_defekt"
        DataGridViewCellStyle40.NullValue = "0"
        Me.colKeyDefekt.DefaultCellStyle = DataGridViewCellStyle40
        Me.colKeyDefekt.HeaderText = "Defekt"
        Me.colKeyDefekt.MinimumWidth = 24
        Me.colKeyDefekt.Name = "colKeyDefekt"
        Me.colKeyDefekt.ReadOnly = True
        Me.colKeyDefekt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyDefekt.Width = 65
        '
        'colKeyEdit
        '
        Me.colKeyEdit.FillWeight = 25.0!
        Me.colKeyEdit.HeaderText = "Zuweisungen"
        Me.colKeyEdit.Image = CType(resources.GetObject("colKeyEdit.Image"), System.Drawing.Image)
        Me.colKeyEdit.MinimumWidth = 24
        Me.colKeyEdit.Name = "colKeyEdit"
        Me.colKeyEdit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyEdit.Width = 95
        '
        'colKeyPerZuweisen
        '
        Me.colKeyPerZuweisen.Description = "einer Person einen Schlüssel ausgeben"
        Me.colKeyPerZuweisen.HeaderText = "Schlüssel  ausgeben"
        Me.colKeyPerZuweisen.Image = CType(resources.GetObject("colKeyPerZuweisen.Image"), System.Drawing.Image)
        Me.colKeyPerZuweisen.MinimumWidth = 24
        Me.colKeyPerZuweisen.Name = "colKeyPerZuweisen"
        Me.colKeyPerZuweisen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyPerZuweisen.Width = 85
        '
        'colKeyRueckgabe
        '
        Me.colKeyRueckgabe.HeaderText = "Schlüssel rückgeben"
        Me.colKeyRueckgabe.Image = CType(resources.GetObject("colKeyRueckgabe.Image"), System.Drawing.Image)
        Me.colKeyRueckgabe.MinimumWidth = 24
        Me.colKeyRueckgabe.Name = "colKeyRueckgabe"
        Me.colKeyRueckgabe.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKeyRueckgabe.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyRueckgabe.Width = 85
        '
        'colKeySperrtWo
        '
        Me.colKeySperrtWo.HeaderText = "Schlüssel sperrt wo"
        Me.colKeySperrtWo.Image = CType(resources.GetObject("colKeySperrtWo.Image"), System.Drawing.Image)
        Me.colKeySperrtWo.MinimumWidth = 24
        Me.colKeySperrtWo.Name = "colKeySperrtWo"
        Me.colKeySperrtWo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeySperrtWo.Visible = False
        Me.colKeySperrtWo.Width = 80
        '
        'colZuwKeyZyl
        '
        Me.colZuwKeyZyl.HeaderText = "Schlüssel Zylinder"
        Me.colZuwKeyZyl.Image = CType(resources.GetObject("colZuwKeyZyl.Image"), System.Drawing.Image)
        Me.colZuwKeyZyl.MinimumWidth = 24
        Me.colZuwKeyZyl.Name = "colZuwKeyZyl"
        Me.colZuwKeyZyl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colZuwKeyZyl.Width = 80
        '
        'colZugewiesenZylinder
        '
        Me.colZugewiesenZylinder.DataPropertyName = "zugewieseneZylinder"
        Me.colZugewiesenZylinder.HeaderText = "Zugewiesene Zylinder"
        Me.colZugewiesenZylinder.MinimumWidth = 24
        Me.colZugewiesenZylinder.Name = "colZugewiesenZylinder"
        Me.colZugewiesenZylinder.ReadOnly = True
        Me.colZugewiesenZylinder.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colZugewiesenePersonen
        '
        Me.colZugewiesenePersonen.DataPropertyName = "zugewiesenePerson"
        Me.colZugewiesenePersonen.HeaderText = "Zugewiesene Personen"
        Me.colZugewiesenePersonen.MinimumWidth = 24
        Me.colZugewiesenePersonen.Name = "colZugewiesenePersonen"
        Me.colZugewiesenePersonen.ReadOnly = True
        Me.colZugewiesenePersonen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colKeyDel
        '
        Me.colKeyDel.HeaderText = "Schlüssel löschen"
        Me.colKeyDel.Image = CType(resources.GetObject("colKeyDel.Image"), System.Drawing.Image)
        Me.colKeyDel.MinimumWidth = 24
        Me.colKeyDel.Name = "colKeyDel"
        Me.colKeyDel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKeyDel.Width = 80
        '
        'colCopyKey
        '
        Me.colCopyKey.HeaderText = "Schlüssel kopieren"
        Me.colCopyKey.Image = CType(resources.GetObject("colCopyKey.Image"), System.Drawing.Image)
        Me.colCopyKey.MinimumWidth = 24
        Me.colCopyKey.Name = "colCopyKey"
        Me.colCopyKey.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colCopyKey.Width = 80
        '
        'colReport
        '
        Me.colReport.HeaderText = "Schlüssel- historie"
        Me.colReport.Image = CType(resources.GetObject("colReport.Image"), System.Drawing.Image)
        Me.colReport.MinimumWidth = 24
        Me.colReport.Name = "colReport"
        Me.colReport.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colReport.Width = 80
        '
        'colUnterschluessel
        '
        Me.colUnterschluessel.HeaderText = "Unter- schlüssel"
        Me.colUnterschluessel.Image = CType(resources.GetObject("colUnterschluessel.Image"), System.Drawing.Image)
        Me.colUnterschluessel.MinimumWidth = 24
        Me.colUnterschluessel.Name = "colUnterschluessel"
        Me.colUnterschluessel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colUnterschluessel.Width = 80
        '
        'colDokumenteKey
        '
        Me.colDokumenteKey.DataPropertyName = "dokumente"
        Me.colDokumenteKey.HeaderText = ""
        Me.colDokumenteKey.MinimumWidth = 24
        Me.colDokumenteKey.Name = "colDokumenteKey"
        Me.colDokumenteKey.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colDokumenteKey.Text = "Dokumente hinzufügen"
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "zyl_anzahl"
        DataGridViewCellStyle41.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle41
        Me.DataGridViewTextBoxColumn11.HeaderText = ""
        Me.DataGridViewTextBoxColumn11.MinimumWidth = 24
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colKAutoId
        '
        Me.colKAutoId.DataPropertyName = "ID"
        Me.colKAutoId.HeaderText = ""
        Me.colKAutoId.MinimumWidth = 24
        Me.colKAutoId.Name = "colKAutoId"
        Me.colKAutoId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKAutoId.Visible = False
        '
        'lbFilterKey
        '
        Me.lbFilterKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFilterKey.AutoSize = True
        Me.lbFilterKey.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFilterKey.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbFilterKey.Location = New System.Drawing.Point(173, 2)
        Me.lbFilterKey.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.lbFilterKey.Name = "lbFilterKey"
        Me.lbFilterKey.Size = New System.Drawing.Size(135, DocZyl)
        Me.lbFilterKey.TabIndex = 150
        Me.lbFilterKey.Text = "keine Daten gefunden!"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Location = New System.Drawing.Point(2, 30)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1011, 1)
        Me.Panel1.TabIndex = 158
        '
        'TabPageZylinder
        '
        Me.TabPageZylinder.Controls.Add(Me.SplitContainer1)
        Me.TabPageZylinder.Location = New System.Drawing.Point(4, 22)
        Me.TabPageZylinder.Name = "TabPageZylinder"
        Me.TabPageZylinder.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageZylinder.Size = New System.Drawing.Size(1021, 586)
        Me.TabPageZylinder.TabIndex = 1
        Me.TabPageZylinder.Text = "Zylinder"
        Me.TabPageZylinder.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1015, 580)
        Me.SplitContainer1.SplitterDistance = 380
        Me.SplitContainer1.TabIndex = 3
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Panel4, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.dgZylinder, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel1, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1015, 380)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel3.SetColumnSpan(Me.Panel4, 2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(2, 30)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1011, 1)
        Me.Panel4.TabIndex = 159
        '
        'dgZylinder
        '
        Me.dgZylinder.AllowUserToAddRows = False
        Me.dgZylinder.AllowUserToDeleteRows = False
        Me.dgZylinder.AllowUserToResizeRows = False
        Me.dgZylinder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgZylinder.BackgroundColor = System.Drawing.Color.White
        Me.dgZylinder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgZylinder.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgZylinder.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgZylinder.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgZylinder.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colZylinderNr, Me.colZylinderSort, Me.colZylName, Me.DataGridViewLinkColumn1, Me.DataGridViewTextBoxColumn3, Me.colZylLaenge, Me.DataGridViewTextBoxColumn4, Me.colFreieZyl, Me.colAnmerkung, Me.colVergeben, Me.colZugewiesenSchluessel, Me.colZugewieseneTuerZ, Me.zugPerse, Me.colEditZylinder, Me.colZuweisen, Me.colZylTuer, Me.colZylTuerDelete, Me.coZylinderDel, Me.colZylinderKopieren, Me.colDokumenteZylinder, Me.DataGridViewTextBoxColumn5, Me.colZAutoId})
        Me.TableLayoutPanel3.SetColumnSpan(Me.dgZylinder, 2)
        Me.dgZylinder.ContextMenuStrip = Me.cmnuSMZ
        Me.dgZylinder.DefaultCellBehavior = TORTERIO.ADGV.ADGVColumnHeaderCellBehavior.Default
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle42.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle42.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle42.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle42.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle42.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle42.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgZylinder.DefaultCellStyle = DataGridViewCellStyle42
        Me.dgZylinder.DefaultDateTimeGrouping = TORTERIO.ADGV.ADGVFilterMenuDateTimeGrouping.Year
        Me.dgZylinder.EnableHeadersVisualStyles = False
        Me.dgZylinder.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgZylinder.GridColor = System.Drawing.Color.White
        Me.hlp.SetHelpKeyword(Me.dgZylinder, "keyzyledit")
        Me.hlp.SetHelpNavigator(Me.dgZylinder, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgZylinder.Location = New System.Drawing.Point(0, 33)
        Me.dgZylinder.Margin = New System.Windows.Forms.Padding(0)
        Me.dgZylinder.MultiSelect = False
        Me.dgZylinder.Name = "dgZylinder"
        Me.dgZylinder.RowHeadersVisible = False
        Me.dgZylinder.RowHeadersWidth = 25
        Me.dgZylinder.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgZylinder.ShowCellToolTips = False
        Me.dgZylinder.ShowEditingIcon = False
        Me.hlp.SetShowHelp(Me.dgZylinder, True)
        Me.dgZylinder.Size = New System.Drawing.Size(1015, 347)
        Me.dgZylinder.SortDescription = CType(resources.GetObject("dgZylinder.SortDescription"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dgZylinder.TabIndex = 156
        '
        'colZylinderNr
        '
        Me.colZylinderNr.DataPropertyName = "Zylinder_Nr"
        Me.colZylinderNr.HeaderText = "Zylinder-Nr"
        Me.colZylinderNr.MinimumWidth = 24
        Me.colZylinderNr.Name = "colZylinderNr"
        Me.colZylinderNr.ReadOnly = True
        Me.colZylinderNr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colZylinderNr.ToolTipText = "test"
        '
        'colAnmerkung
        '
        Me.colAnmerkung.DataPropertyName = "Anmerkung"
        Me.colAnmerkung.HeaderText = "Anmerkung"
        Me.colAnmerkung.Width = 101
        Me.colAnmerkung.MinimumWidth = 100
        Me.colAnmerkung.Name = "colAnmerkung"
        Me.colAnmerkung.ReadOnly = True
        Me.colAnmerkung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colZylinderSort
        '
        Me.colZylinderSort.DataPropertyName = "ZylinderSort"
        Me.colZylinderSort.HeaderText = "colZylinderSort"
        Me.colZylinderSort.MinimumWidth = 24
        Me.colZylinderSort.Name = "colZylinderSort"
        Me.colZylinderSort.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colZylinderSort.Visible = False
        '
        'colZylName
        '
        Me.colZylName.DataPropertyName = "zyl_name"
        Me.colZylName.HeaderText = "Zylindername"
        Me.colZylName.MinimumWidth = 24
        Me.colZylName.Name = "colZylName"
        Me.colZylName.ReadOnly = True
        Me.colZylName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colZylName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colZylName.Width = 200
        '
        'DataGridViewLinkColumn1
        '
        Me.DataGridViewLinkColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewLinkColumn1.DataPropertyName = "zylindersystem"
        DataGridViewCellStyle43.NullValue = "**ND**"
        Me.DataGridViewLinkColumn1.DefaultCellStyle = DataGridViewCellStyle43
        Me.DataGridViewLinkColumn1.HeaderText = "System"
        Me.DataGridViewLinkColumn1.MinimumWidth = 24
        Me.DataGridViewLinkColumn1.Name = "DataGridViewLinkColumn1"
        Me.DataGridViewLinkColumn1.ReadOnly = True
        Me.DataGridViewLinkColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewLinkColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DataGridViewLinkColumn1.Width = 73
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Zylinderart"
        DataGridViewCellStyle44.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle44
        Me.DataGridViewTextBoxColumn3.HeaderText = "Art"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 24
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DataGridViewTextBoxColumn3.Width = 70
        '
        'colZylLaenge
        '
        Me.colZylLaenge.DataPropertyName = "ZYLINDERLAENGE"
        Me.colZylLaenge.HeaderText = "Länge"
        Me.colZylLaenge.MinimumWidth = 24
        Me.colZylLaenge.Name = "colZylLaenge"
        Me.colZylLaenge.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colZylLaenge.Width = 80
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "zyl_anzahl"
        DataGridViewCellStyle45.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle45
        Me.DataGridViewTextBoxColumn4.HeaderText = "Gesamt"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 24
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DataGridViewTextBoxColumn4.Width = 60
        '
        'colFreieZyl
        '
        Me.colFreieZyl.DataPropertyName = "freie_zylinder"
        DataGridViewCellStyle46.NullValue = "0"
        Me.colFreieZyl.DefaultCellStyle = DataGridViewCellStyle46
        Me.colFreieZyl.HeaderText = "freie Zylinder"
        Me.colFreieZyl.MinimumWidth = 24
        Me.colFreieZyl.Name = "colFreieZyl"
        Me.colFreieZyl.ReadOnly = True
        Me.colFreieZyl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colVergeben
        '
        Me.colVergeben.DataPropertyName = "count_zugewiesen"
        Me.colVergeben.HeaderText = "Zugewiesene Schlüssel "
        Me.colVergeben.MinimumWidth = 24
        Me.colVergeben.Name = "colVergeben"
        Me.colVergeben.ReadOnly = True
        Me.colVergeben.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colVergeben.ToolTipText = "dem Zylinder zugewiesene Schlüssel"
        '
        'colZugewiesenSchluessel
        '
        Me.colZugewiesenSchluessel.DataPropertyName = "zugewieseneSchluessel"
        Me.colZugewiesenSchluessel.HeaderText = "Zugewiesene Schlüssel"
        Me.colZugewiesenSchluessel.MinimumWidth = 24
        Me.colZugewiesenSchluessel.Name = "colZugewiesenSchluessel"
        Me.colZugewiesenSchluessel.ReadOnly = True
        Me.colZugewiesenSchluessel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colZugewieseneTuerZ
        '
        Me.colZugewieseneTuerZ.DataPropertyName = "zugewieseneTueren"
        Me.colZugewieseneTuerZ.HeaderText = "Zugewiesene Türen"
        Me.colZugewieseneTuerZ.MinimumWidth = 24
        Me.colZugewieseneTuerZ.Name = "colZugewieseneTuerZ"
        Me.colZugewieseneTuerZ.ReadOnly = True
        Me.colZugewieseneTuerZ.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'zugPerse
        '
        Me.zugPerse.DataPropertyName = "zugPers"
        Me.zugPerse.HeaderText = "Zugewiesene Personen"
        Me.zugPerse.MinimumWidth = 24
        Me.zugPerse.Name = "zugPerse"
        Me.zugPerse.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.zugPerse.Width = 125
        '
        'colEditZylinder
        '
        Me.colEditZylinder.FillWeight = 25.0!
        Me.colEditZylinder.HeaderText = "Zuweisungen anzeigen"
        Me.colEditZylinder.Image = CType(resources.GetObject("colEditZylinder.Image"), System.Drawing.Image)
        Me.colEditZylinder.MinimumWidth = 24
        Me.colEditZylinder.Name = "colEditZylinder"
        Me.colEditZylinder.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colEditZylinder.Width = 85
        '
        'colZuweisen
        '
        Me.colZuweisen.HeaderText = "Schlüssel - Zylinder"
        Me.colZuweisen.Image = CType(resources.GetObject("colZuweisen.Image"), System.Drawing.Image)
        Me.colZuweisen.MinimumWidth = 24
        Me.colZuweisen.Name = "colZuweisen"
        Me.colZuweisen.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colZuweisen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colZuweisen.ToolTipText = "dem Zylinder einen Schlüssel zuweisen"
        Me.colZuweisen.Width = 80
        '
        'colZylTuer
        '
        Me.colZylTuer.HeaderText = "Zylinder - Plan"
        Me.colZylTuer.Image = CType(resources.GetObject("colZylTuer.Image"), System.Drawing.Image)
        Me.colZylTuer.MinimumWidth = 24
        Me.colZylTuer.Name = "colZylTuer"
        Me.colZylTuer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colZylTuer.ToolTipText = "den Zylinder zu einer Tür/Fenster zuweisen"
        Me.colZylTuer.Width = 75
        '
        'colZylTuerDelete
        '
        Me.colZylTuerDelete.HeaderText = "Zylinder - Tür/Fenster"
        Me.colZylTuerDelete.Image = CType(resources.GetObject("colZylTuerDelete.Image"), System.Drawing.Image)
        Me.colZylTuerDelete.MinimumWidth = 24
        Me.colZylTuerDelete.Name = "colZylTuerDelete"
        Me.colZylTuerDelete.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'coZylinderDel
        '
        Me.coZylinderDel.HeaderText = "Zylinder Löschen"
        Me.coZylinderDel.Image = CType(resources.GetObject("coZylinderDel.Image"), System.Drawing.Image)
        Me.coZylinderDel.MinimumWidth = 24
        Me.coZylinderDel.Name = "coZylinderDel"
        Me.coZylinderDel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.coZylinderDel.Width = 80
        '
        'colZylinderKopieren
        '
        Me.colZylinderKopieren.HeaderText = "Zylinder kopieren"
        Me.colZylinderKopieren.Image = CType(resources.GetObject("colZylinderKopieren.Image"), System.Drawing.Image)
        Me.colZylinderKopieren.MinimumWidth = 24
        Me.colZylinderKopieren.Name = "colZylinderKopieren"
        Me.colZylinderKopieren.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colZylinderKopieren.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colZylinderKopieren.Width = 80
        '
        'colDokumenteZylinder
        '
        Me.colDokumenteZylinder.DataPropertyName = "dokumente"
        Me.colDokumenteZylinder.HeaderText = ""
        Me.colDokumenteZylinder.MinimumWidth = 24
        Me.colDokumenteZylinder.Name = "colDokumenteZylinder"
        Me.colDokumenteZylinder.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colDokumenteZylinder.Text = "Dokumente hinzufügen"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.HeaderText = ""
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 24
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colZAutoId
        '
        Me.colZAutoId.DataPropertyName = "ID"
        Me.colZAutoId.HeaderText = ""
        Me.colZAutoId.MinimumWidth = 24
        Me.colZAutoId.Name = "colZAutoId"
        Me.colZAutoId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colZAutoId.Visible = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.DataGridFilterBox1)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbFilterZylinder)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(518, 0)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(497, 28)
        Me.FlowLayoutPanel1.TabIndex = 155
        '
        'DataGridFilterBox1
        '
        Me.DataGridFilterBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox1.Datagrid = Me.dgZylinder
        Me.DataGridFilterBox1.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox1.FilterDelay = 250
        Me.DataGridFilterBox1.FilterLabel = Me.lbFilterZylinder
        Me.DataGridFilterBox1.FilterPrefix = Nothing
        Me.DataGridFilterBox1.FilterPrefixOr = False
        Me.DataGridFilterBox1.Location = New System.Drawing.Point(300, 0)
        Me.DataGridFilterBox1.ManualFilter = Nothing
        Me.DataGridFilterBox1.ManualFilterOr = False
        Me.DataGridFilterBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridFilterBox1.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox1.Name = "DataGridFilterBox1"
        Me.DataGridFilterBox1.SetFiltertext = ""
        Me.DataGridFilterBox1.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox1.TabIndex = 153
        '
        'lbFilterZylinder
        '
        Me.lbFilterZylinder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFilterZylinder.AutoSize = True
        Me.lbFilterZylinder.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFilterZylinder.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbFilterZylinder.Location = New System.Drawing.Point(162, 2)
        Me.lbFilterZylinder.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.lbFilterZylinder.Name = "lbFilterZylinder"
        Me.lbFilterZylinder.Size = New System.Drawing.Size(135, DocZyl)
        Me.lbFilterZylinder.TabIndex = 150
        Me.lbFilterZylinder.Text = "keine Daten gefunden!"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgSelectedTueren)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgTuerZylinder)
        Me.SplitContainer2.Size = New System.Drawing.Size(1015, 196)
        Me.SplitContainer2.SplitterDistance = 487
        Me.SplitContainer2.TabIndex = 0
        '
        'dgSelectedTueren
        '
        Me.dgSelectedTueren.AllowUserToAddRows = False
        Me.dgSelectedTueren.AllowUserToDeleteRows = False
        Me.dgSelectedTueren.AllowUserToResizeRows = False
        Me.dgSelectedTueren.BackgroundColor = System.Drawing.Color.White
        Me.dgSelectedTueren.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgSelectedTueren.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgSelectedTueren.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgSelectedTueren.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSelectedTueren.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelectedTuerID, Me.colTuerIDInnen, Me.colTuerIDAussen})
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle47.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle47.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle47.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle47.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle47.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle47.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSelectedTueren.DefaultCellStyle = DataGridViewCellStyle47
        Me.dgSelectedTueren.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSelectedTueren.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgSelectedTueren.EnableHeadersVisualStyles = False
        Me.dgSelectedTueren.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgSelectedTueren.GridColor = System.Drawing.Color.White
        Me.dgSelectedTueren.Location = New System.Drawing.Point(0, 0)
        Me.dgSelectedTueren.Margin = New System.Windows.Forms.Padding(0)
        Me.dgSelectedTueren.MultiSelect = False
        Me.dgSelectedTueren.Name = "dgSelectedTueren"
        Me.dgSelectedTueren.RowHeadersVisible = False
        Me.dgSelectedTueren.RowHeadersWidth = 25
        Me.dgSelectedTueren.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgSelectedTueren.ShowEditingIcon = False
        Me.dgSelectedTueren.Size = New System.Drawing.Size(487, 196)
        Me.dgSelectedTueren.TabIndex = 4
        '
        'colSelectedTuerID
        '
        Me.colSelectedTuerID.DataPropertyName = "rkv_id"
        Me.colSelectedTuerID.HeaderText = "Sel. Türen/Fenster /Versperrbare Möbel"
        Me.colSelectedTuerID.Name = "colSelectedTuerID"
        Me.colSelectedTuerID.ToolTipText = "im Plan Selektierte Türen/Fenster/Versperrbare Möbel"
        Me.colSelectedTuerID.Width = 150
        '
        'colTuerIDInnen
        '
        Me.colTuerIDInnen.DataPropertyName = "innenTRSNR"
        Me.colTuerIDInnen.HeaderText = "Raum Innen"
        Me.colTuerIDInnen.Name = "colTuerIDInnen"
        Me.colTuerIDInnen.Width = 150
        '
        'colTuerIDAussen
        '
        Me.colTuerIDAussen.DataPropertyName = "aussenTRSNR"
        Me.colTuerIDAussen.HeaderText = "Raum Außen"
        Me.colTuerIDAussen.Name = "colTuerIDAussen"
        Me.colTuerIDAussen.Width = 150
        '
        'dgTuerZylinder
        '
        Me.dgTuerZylinder.AllowUserToAddRows = False
        Me.dgTuerZylinder.AllowUserToDeleteRows = False
        Me.dgTuerZylinder.AllowUserToResizeRows = False
        Me.dgTuerZylinder.BackgroundColor = System.Drawing.Color.White
        Me.dgTuerZylinder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgTuerZylinder.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgTuerZylinder.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgTuerZylinder.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTuerZylinder.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colZylTuerID, Me.colZylZylinderID, Me.DataGridViewLinkColumn2, Me.colDelZuweisung, Me.colZylFill})
        Me.dgTuerZylinder.ContextMenuStrip = Me.cmnuZoomto
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle48.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle48.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle48.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle48.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle48.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle48.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTuerZylinder.DefaultCellStyle = DataGridViewCellStyle48
        Me.dgTuerZylinder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTuerZylinder.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgTuerZylinder.EnableHeadersVisualStyles = False
        Me.dgTuerZylinder.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgTuerZylinder.GridColor = System.Drawing.Color.White
        Me.dgTuerZylinder.Location = New System.Drawing.Point(0, 0)
        Me.dgTuerZylinder.Margin = New System.Windows.Forms.Padding(0)
        Me.dgTuerZylinder.MultiSelect = False
        Me.dgTuerZylinder.Name = "dgTuerZylinder"
        Me.dgTuerZylinder.RowHeadersVisible = False
        Me.dgTuerZylinder.RowHeadersWidth = 25
        Me.dgTuerZylinder.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTuerZylinder.ShowEditingIcon = False
        Me.dgTuerZylinder.Size = New System.Drawing.Size(524, 196)
        Me.dgTuerZylinder.TabIndex = 3
        '
        'colZylTuerID
        '
        Me.colZylTuerID.DataPropertyName = "Tuer_idAnzeige"
        Me.colZylTuerID.HeaderText = "zugew. Tür / Fenster / Versperrbare Möbel"
        Me.colZylTuerID.Name = "colZylTuerID"
        Me.colZylTuerID.ToolTipText = "dem Ausgewählten Zylinder zugewiesene Tür / Fenster / Versperrbare Möbel"
        Me.colZylTuerID.Width = 170
        '
        'colZylZylinderID
        '
        Me.colZylZylinderID.DataPropertyName = "Zylinder_Nr"
        Me.colZylZylinderID.HeaderText = "Zylinder-Nr."
        Me.colZylZylinderID.Name = "colZylZylinderID"
        Me.colZylZylinderID.ReadOnly = True
        Me.colZylZylinderID.ToolTipText = "Zylinder-Nr."
        '
        'DataGridViewLinkColumn2
        '
        Me.DataGridViewLinkColumn2.DataPropertyName = "zyl_name"
        Me.DataGridViewLinkColumn2.HeaderText = "Zylindername"
        Me.DataGridViewLinkColumn2.Name = "DataGridViewLinkColumn2"
        Me.DataGridViewLinkColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewLinkColumn2.Width = 200
        '
        'colDelZuweisung
        '
        Me.colDelZuweisung.HeaderText = ""
        Me.colDelZuweisung.Image = CType(resources.GetObject("colDelZuweisung.Image"), System.Drawing.Image)
        Me.colDelZuweisung.Name = "colDelZuweisung"
        Me.colDelZuweisung.Width = 25
        '
        'colZylFill
        '
        Me.colZylFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colZylFill.HeaderText = ""
        Me.colZylFill.Name = "colZylFill"
        '
        'cmnuZoomto
        '
        Me.cmnuZoomto.ImageScalingSize = New System.Drawing.Size(DocKey, DocKey)
        Me.cmnuZoomto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomZurTuerFensterToolStripMenuItem})
        Me.cmnuZoomto.Name = "cmnuZoomto"
        Me.cmnuZoomto.Size = New System.Drawing.Size(296, 26)
        '
        'ZoomZurTuerFensterToolStripMenuItem
        '
        Me.ZoomZurTuerFensterToolStripMenuItem.Name = "ZoomZurTuerFensterToolStripMenuItem"
        Me.ZoomZurTuerFensterToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ZoomZurTuerFensterToolStripMenuItem.Text = "Zoom zur Tür/Fenster/Versperrbare Möbel"
        '
        'TabPageAnlage
        '
        Me.TabPageAnlage.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TabPageAnlage.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPageAnlage.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAnlage.Name = "TabPageAnlage"
        Me.TabPageAnlage.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAnlage.Size = New System.Drawing.Size(1021, 586)
        Me.TabPageAnlage.TabIndex = 0
        Me.TabPageAnlage.Text = "Anlage"
        Me.TabPageAnlage.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel7, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dgAnlagen, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel7, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1015, 580)
        Me.TableLayoutPanel1.TabIndex = 158
        '
        'FlowLayoutPanel7
        '
        Me.FlowLayoutPanel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel7.BackColor = System.Drawing.Color.White
        Me.FlowLayoutPanel7.Controls.Add(Me.DataGridFilterBox5)
        Me.FlowLayoutPanel7.Controls.Add(Me.Label7)
        Me.FlowLayoutPanel7.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel7.Location = New System.Drawing.Point(507, 0)
        Me.FlowLayoutPanel7.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        Me.FlowLayoutPanel7.Size = New System.Drawing.Size(508, 26)
        Me.FlowLayoutPanel7.TabIndex = 156
        '
        'DataGridFilterBox5
        '
        Me.DataGridFilterBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox5.Datagrid = Me.dgAnlagen
        Me.DataGridFilterBox5.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox5.FilterDelay = 250
        Me.DataGridFilterBox5.FilterLabel = Me.Label7
        Me.DataGridFilterBox5.FilterPrefix = Nothing
        Me.DataGridFilterBox5.FilterPrefixOr = False
        Me.DataGridFilterBox5.Location = New System.Drawing.Point(311, 0)
        Me.DataGridFilterBox5.ManualFilter = Nothing
        Me.DataGridFilterBox5.ManualFilterOr = False
        Me.DataGridFilterBox5.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridFilterBox5.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox5.Name = "DataGridFilterBox5"
        Me.DataGridFilterBox5.SetFiltertext = ""
        Me.DataGridFilterBox5.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox5.TabIndex = 153
        '
        'dgAnlagen
        '
        Me.dgAnlagen.AllowUserToAddRows = False
        Me.dgAnlagen.AllowUserToDeleteRows = False
        Me.dgAnlagen.AllowUserToResizeRows = False
        Me.dgAnlagen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgAnlagen.BackgroundColor = System.Drawing.Color.White
        Me.dgAnlagen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgAnlagen.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgAnlagen.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgAnlagen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAnlagen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSANr, Me.colSALiegId, Me.colSAName, Me.colSAWirtschaftskoerper, Me.colObjId, Me.coldel, Me.colDokumente, Me.colFill, Me.colSAAutoId})
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgAnlagen, 2)
        Me.dgAnlagen.ContextMenuStrip = Me.cmnuSM
        Me.dgAnlagen.DefaultCellBehavior = TORTERIO.ADGV.ADGVColumnHeaderCellBehavior.Default
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle49.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle49.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle49.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle49.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle49.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle49.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAnlagen.DefaultCellStyle = DataGridViewCellStyle49
        Me.dgAnlagen.DefaultDateTimeGrouping = TORTERIO.ADGV.ADGVFilterMenuDateTimeGrouping.Year
        Me.dgAnlagen.EnableHeadersVisualStyles = False
        Me.dgAnlagen.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgAnlagen.GridColor = System.Drawing.Color.White
        Me.hlp.SetHelpKeyword(Me.dgAnlagen, "keysm")
        Me.hlp.SetHelpNavigator(Me.dgAnlagen, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgAnlagen.Location = New System.Drawing.Point(0, 33)
        Me.dgAnlagen.Margin = New System.Windows.Forms.Padding(0)
        Me.dgAnlagen.MultiSelect = False
        Me.dgAnlagen.Name = "dgAnlagen"
        Me.dgAnlagen.RowHeadersVisible = False
        Me.dgAnlagen.RowHeadersWidth = 25
        Me.dgAnlagen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAnlagen.ShowEditingIcon = False
        Me.hlp.SetShowHelp(Me.dgAnlagen, True)
        Me.dgAnlagen.Size = New System.Drawing.Size(1015, 547)
        Me.dgAnlagen.SortDescription = CType(resources.GetObject("dgAnlagen.SortDescription"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dgAnlagen.TabIndex = 1
        '
        'colSANr
        '
        Me.colSANr.DataPropertyName = "NR"
        Me.colSANr.HeaderText = "Nr"
        Me.colSANr.MinimumWidth = 24
        Me.colSANr.Name = "colSANr"
        Me.colSANr.ReadOnly = True
        Me.colSANr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colSANr.Width = 70
        '
        'colSALiegId
        '
        Me.colSALiegId.DataPropertyName = "lieg_id"
        Me.colSALiegId.HeaderText = "Lieg-ID"
        Me.colSALiegId.MinimumWidth = 24
        Me.colSALiegId.Name = "colSALiegId"
        Me.colSALiegId.ReadOnly = True
        Me.colSALiegId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colSAName
        '
        Me.colSAName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colSAName.DataPropertyName = "Name"
        DataGridViewCellStyle50.NullValue = "**ND**"
        Me.colSAName.DefaultCellStyle = DataGridViewCellStyle50
        Me.colSAName.HeaderText = "Name"
        Me.colSAName.MinimumWidth = 24
        Me.colSAName.Name = "colSAName"
        Me.colSAName.ReadOnly = True
        Me.colSAName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSAName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colSAName.VisitedLinkColor = System.Drawing.Color.Blue
        Me.colSAName.Width = 63
        '
        'colSAWirtschaftskoerper
        '
        Me.colSAWirtschaftskoerper.DataPropertyName = "Lieg_name"
        Me.colSAWirtschaftskoerper.HeaderText = "Liegenschaft"
        Me.colSAWirtschaftskoerper.MinimumWidth = 24
        Me.colSAWirtschaftskoerper.Name = "colSAWirtschaftskoerper"
        Me.colSAWirtschaftskoerper.ReadOnly = True
        Me.colSAWirtschaftskoerper.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSAWirtschaftskoerper.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colSAWirtschaftskoerper.Width = 180
        '
        'colObjId
        '
        Me.colObjId.DataPropertyName = "obj_name"
        DataGridViewCellStyle51.NullValue = "**ND**"
        Me.colObjId.DefaultCellStyle = DataGridViewCellStyle51
        Me.colObjId.HeaderText = "Objektname"
        Me.colObjId.MinimumWidth = 24
        Me.colObjId.Name = "colObjId"
        Me.colObjId.ReadOnly = True
        Me.colObjId.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colObjId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colObjId.Width = 180
        '
        'coldel
        '
        Me.coldel.FillWeight = 25.0!
        Me.coldel.HeaderText = ""
        Me.coldel.Image = CType(resources.GetObject("coldel.Image"), System.Drawing.Image)
        Me.coldel.MinimumWidth = 24
        Me.coldel.Name = "coldel"
        Me.coldel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.coldel.Width = 25
        '
        'colDokumente
        '
        Me.colDokumente.DataPropertyName = "dokumente"
        Me.colDokumente.HeaderText = ""
        Me.colDokumente.MinimumWidth = 24
        Me.colDokumente.Name = "colDokumente"
        Me.colDokumente.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDokumente.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colDokumente.Text = "Dokumente hinzufügen"
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.MinimumWidth = 24
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        Me.colFill.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colSAAutoId
        '
        Me.colSAAutoId.DataPropertyName = "ID"
        Me.colSAAutoId.HeaderText = ""
        Me.colSAAutoId.MinimumWidth = 24
        Me.colSAAutoId.Name = "colSAAutoId"
        Me.colSAAutoId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colSAAutoId.Visible = False
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label7.Location = New System.Drawing.Point(173, 2)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, DocZyl)
        Me.Label7.TabIndex = 150
        Me.Label7.Text = "keine Daten gefunden!"
        '
        'Panel7
        '
        Me.Panel7.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel7, 2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(2, 30)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1011, 1)
        Me.Panel7.TabIndex = 157
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPageAnlage)
        Me.TabControl1.Controls.Add(Me.TabPageZylinder)
        Me.TabControl1.Controls.Add(Me.TabPageSchluessel)
        Me.TabControl1.Controls.Add(Me.TabPagePersonal)
        Me.TabControl1.Controls.Add(Me.TabPageFirmen)
        Me.hlp.SetHelpKeyword(Me.TabControl1, "")
        Me.TabControl1.Location = New System.Drawing.Point(1, 114)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.hlp.SetShowHelp(Me.TabControl1, True)
        Me.TabControl1.Size = New System.Drawing.Size(1029, 612)
        Me.TabControl1.TabIndex = 1
        '
        'cmdImpExp
        '
        Me.cmdImpExp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdImpExp, "keyimpexp")
        Me.hlp.SetHelpNavigator(Me.cmdImpExp, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdImpExp.Location = New System.Drawing.Point(449, 3)
        Me.cmdImpExp.Name = "cmdImpExp"
        Me.hlp.SetShowHelp(Me.cmdImpExp, True)
        Me.cmdImpExp.Size = New System.Drawing.Size(93, 23)
        Me.cmdImpExp.TabIndex = 7
        Me.cmdImpExp.Text = "Import / Export"
        Me.cmdImpExp.UseVisualStyleBackColor = True
        '
        'lblRights
        '
        Me.lblRights.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRights.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRights.ForeColor = System.Drawing.Color.DarkRed
        Me.lblRights.Location = New System.Drawing.Point(455, 74)
        Me.lblRights.Name = "lblRights"
        Me.lblRights.Size = New System.Drawing.Size(35, 26)
        Me.lblRights.TabIndex = 8
        Me.lblRights.Text = "Sie haben leider nicht die nötigen Rechte."
        Me.lblRights.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblRights.Visible = False
        '
        'cmdReload
        '
        Me.cmdReload.Image = CType(resources.GetObject("cmdReload.Image"), System.Drawing.Image)
        Me.cmdReload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdReload.Location = New System.Drawing.Point(422, 82)
        Me.cmdReload.Name = "cmdReload"
        Me.cmdReload.Size = New System.Drawing.Size(27, 23)
        Me.cmdReload.TabIndex = 9
        Me.cmdReload.UseVisualStyleBackColor = True
        '
        'cmdHervorhebungLoeschen
        '
        Me.cmdHervorhebungLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHervorhebungLoeschen.Enabled = False
        Me.cmdHervorhebungLoeschen.Location = New System.Drawing.Point(305, 3)
        Me.cmdHervorhebungLoeschen.Name = "cmdHervorhebungLoeschen"
        Me.cmdHervorhebungLoeschen.Size = New System.Drawing.Size(138, 23)
        Me.cmdHervorhebungLoeschen.TabIndex = Doc
        Me.cmdHervorhebungLoeschen.Text = "Hervorhebung löschen"
        Me.cmdHervorhebungLoeschen.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "NR"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Nr"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 70
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "lieg_id"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Lieg-ID"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn6.HeaderText = ""
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Visible = False
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Zylinder_Nr"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Zylinder-Nr"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DataGridViewTextBoxColumn7.ToolTipText = "test"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "ZylinderSort"
        Me.DataGridViewTextBoxColumn8.HeaderText = "colZylinderSort"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Visible = False
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "zylindersystem"
        DataGridViewCellStyle52.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle52
        Me.DataGridViewTextBoxColumn9.HeaderText = "System"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "freie_zylinder"
        DataGridViewCellStyle53.NullValue = "0"
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle53
        Me.DataGridViewTextBoxColumn12.HeaderText = "freie Zylinder"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "count_zugewiesen"
        Me.DataGridViewTextBoxColumn13.HeaderText = "Zugewiesene Schlüssel "
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.ToolTipText = "dem Zylinder zugewiesene Schlüssel"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.HeaderText = ""
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn15.HeaderText = ""
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.Visible = False
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "rkv_id"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Selektierte Türen/Fenster"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.Width = 150
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "innenTRSNR"
        Me.DataGridViewTextBoxColumn17.HeaderText = "Raum Innen"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.Width = 150
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "aussenTRSNR"
        Me.DataGridViewTextBoxColumn18.HeaderText = "Raum Außen"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.Width = 150
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "Tuer_id"
        Me.DataGridViewTextBoxColumn19.HeaderText = "Tür / Fenster ID"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.Width = 170
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "Zylinder_Nr"
        Me.DataGridViewTextBoxColumn20.HeaderText = "Zylinder-Nr."
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.ToolTipText = "Zylinder-Nr."
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.DataPropertyName = "zyl_name"
        Me.DataGridViewTextBoxColumn21.HeaderText = "Zylindername"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn21.Width = 200
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn22.HeaderText = ""
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.DataPropertyName = "Schluessel_nr"
        Me.DataGridViewTextBoxColumn23.HeaderText = "Schlüssel-Nr"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Width = 85
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.DataPropertyName = "art"
        DataGridViewCellStyle54.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn24.DefaultCellStyle = DataGridViewCellStyle54
        Me.DataGridViewTextBoxColumn24.HeaderText = "Art"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn24.Width = 70
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.DataPropertyName = "schl_anzahl"
        DataGridViewCellStyle55.NullValue = "0"
        Me.DataGridViewTextBoxColumn25.DefaultCellStyle = DataGridViewCellStyle55
        Me.DataGridViewTextBoxColumn25.HeaderText = "Gesamt"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        Me.DataGridViewTextBoxColumn25.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn25.Width = 55
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.DataPropertyName = "freie_schluessel"
        DataGridViewCellStyle56.NullValue = "0"
        Me.DataGridViewTextBoxColumn26.DefaultCellStyle = DataGridViewCellStyle56
        Me.DataGridViewTextBoxColumn26.HeaderText = "Frei"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.ReadOnly = True
        Me.DataGridViewTextBoxColumn26.Width = 40
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.DataPropertyName = "ver_key"
        DataGridViewCellStyle57.NullValue = "0"
        Me.DataGridViewTextBoxColumn27.DefaultCellStyle = DataGridViewCellStyle57
        Me.DataGridViewTextBoxColumn27.HeaderText = "Vergeben"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.ReadOnly = True
        Me.DataGridViewTextBoxColumn27.Width = 70
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.DataPropertyName = "schl_defekt"
        DataGridViewCellStyle58.NullValue = "0"
        Me.DataGridViewTextBoxColumn28.DefaultCellStyle = DataGridViewCellStyle58
        Me.DataGridViewTextBoxColumn28.HeaderText = "Defekt"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.ReadOnly = True
        Me.DataGridViewTextBoxColumn28.Width = 50
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn29.DataPropertyName = "zyl_anzahl"
        Me.DataGridViewTextBoxColumn29.HeaderText = ""
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        Me.DataGridViewTextBoxColumn29.ReadOnly = True
        Me.DataGridViewTextBoxColumn29.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn30.HeaderText = ""
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.Visible = False
        '
        'DataGridViewTextBoxColumn31
        '
        Me.DataGridViewTextBoxColumn31.DataPropertyName = "kategorie"
        Me.DataGridViewTextBoxColumn31.HeaderText = "Kategorie"
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        Me.DataGridViewTextBoxColumn31.ReadOnly = True
        Me.DataGridViewTextBoxColumn31.Visible = False
        Me.DataGridViewTextBoxColumn31.Width = 50
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.DataPropertyName = "Id"
        DataGridViewCellStyle59.NullValue = "Person ist nicht mehr in der IPA Datenbank!"
        Me.DataGridViewTextBoxColumn32.DefaultCellStyle = DataGridViewCellStyle59
        Me.DataGridViewTextBoxColumn32.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        Me.DataGridViewTextBoxColumn32.ReadOnly = True
        Me.DataGridViewTextBoxColumn32.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn32.Visible = False
        Me.DataGridViewTextBoxColumn32.Width = 200
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.DataPropertyName = "adresse"
        DataGridViewCellStyle60.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn33.DefaultCellStyle = DataGridViewCellStyle60
        Me.DataGridViewTextBoxColumn33.HeaderText = "Adresse"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.ReadOnly = True
        Me.DataGridViewTextBoxColumn33.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn33.Visible = False
        Me.DataGridViewTextBoxColumn33.Width = 250
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Ausgabe"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn1.ToolTipText = "Ausgabeprotokoll"
        Me.DataGridViewCheckBoxColumn1.Visible = False
        Me.DataGridViewCheckBoxColumn1.Width = 70
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Rückgabe"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn2.ToolTipText = "Rückgabeprotokoll"
        Me.DataGridViewCheckBoxColumn2.Visible = False
        Me.DataGridViewCheckBoxColumn2.Width = 70
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.HeaderText = "Defekt"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        Me.DataGridViewCheckBoxColumn3.ToolTipText = "Defektprotokoll"
        Me.DataGridViewCheckBoxColumn3.Visible = False
        Me.DataGridViewCheckBoxColumn3.Width = 70
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.DataPropertyName = "plz"
        Me.DataGridViewTextBoxColumn34.HeaderText = "PLZ"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.ReadOnly = True
        Me.DataGridViewTextBoxColumn34.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn34.Width = 50
        '
        'DataGridViewCheckBoxColumn4
        '
        Me.DataGridViewCheckBoxColumn4.HeaderText = ""
        Me.DataGridViewCheckBoxColumn4.Name = "DataGridViewCheckBoxColumn4"
        '
        'DataGridViewTextBoxColumn35
        '
        Me.DataGridViewTextBoxColumn35.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn35.DataPropertyName = "ort"
        Me.DataGridViewTextBoxColumn35.HeaderText = "Ort"
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        Me.DataGridViewTextBoxColumn35.ReadOnly = True
        '
        'DataGridViewTextBoxColumn36
        '
        Me.DataGridViewTextBoxColumn36.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn36.DataPropertyName = "kategorie"
        Me.DataGridViewTextBoxColumn36.HeaderText = ""
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        Me.DataGridViewTextBoxColumn36.ReadOnly = True
        Me.DataGridViewTextBoxColumn36.Visible = False
        '
        'DataGridViewTextBoxColumn37
        '
        Me.DataGridViewTextBoxColumn37.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn37.HeaderText = ""
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        Me.DataGridViewTextBoxColumn37.ReadOnly = True
        Me.DataGridViewTextBoxColumn37.Visible = False
        '
        'DataGridViewTextBoxColumn38
        '
        Me.DataGridViewTextBoxColumn38.DataPropertyName = "personal_id"
        DataGridViewCellStyle61.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn38.DefaultCellStyle = DataGridViewCellStyle61
        Me.DataGridViewTextBoxColumn38.HeaderText = "PNR"
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        Me.DataGridViewTextBoxColumn38.ReadOnly = True
        Me.DataGridViewTextBoxColumn38.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn38.Width = 50
        '
        'DataGridViewTextBoxColumn39
        '
        Me.DataGridViewTextBoxColumn39.DataPropertyName = "ident"
        DataGridViewCellStyle62.NullValue = "Person ist nicht mehr in der IPA Datenbank!"
        Me.DataGridViewTextBoxColumn39.DefaultCellStyle = DataGridViewCellStyle62
        Me.DataGridViewTextBoxColumn39.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
        Me.DataGridViewTextBoxColumn39.ReadOnly = True
        Me.DataGridViewTextBoxColumn39.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn39.Width = 200
        '
        'DataGridViewTextBoxColumn40
        '
        Me.DataGridViewTextBoxColumn40.DataPropertyName = "SCHLNR"
        Me.DataGridViewTextBoxColumn40.HeaderText = "SchlüsselNr."
        Me.DataGridViewTextBoxColumn40.Name = "DataGridViewTextBoxColumn40"
        Me.DataGridViewTextBoxColumn40.ReadOnly = True
        Me.DataGridViewTextBoxColumn40.Visible = False
        Me.DataGridViewTextBoxColumn40.Width = 200
        '
        'DataGridViewTextBoxColumn41
        '
        Me.DataGridViewTextBoxColumn41.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn41.DataPropertyName = "cnt"
        DataGridViewCellStyle63.NullValue = "**ND**"
        Me.DataGridViewTextBoxColumn41.DefaultCellStyle = DataGridViewCellStyle63
        Me.DataGridViewTextBoxColumn41.HeaderText = "Vergeben"
        Me.DataGridViewTextBoxColumn41.Name = "DataGridViewTextBoxColumn41"
        Me.DataGridViewTextBoxColumn41.ReadOnly = True
        Me.DataGridViewTextBoxColumn41.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn42
        '
        Me.DataGridViewTextBoxColumn42.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn42.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn42.HeaderText = ""
        Me.DataGridViewTextBoxColumn42.Name = "DataGridViewTextBoxColumn42"
        Me.DataGridViewTextBoxColumn42.ReadOnly = True
        Me.DataGridViewTextBoxColumn42.Visible = False
        '
        'cmdVerwaltung
        '
        Me.cmdVerwaltung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdVerwaltung.ContextMenuStrip = Me.cmsVewaltung
        Me.cmdVerwaltung.Location = New System.Drawing.Point(224, 3)
        Me.cmdVerwaltung.Name = "cmdVerwaltung"
        Me.cmdVerwaltung.Size = New System.Drawing.Size(75, 23)
        Me.cmdVerwaltung.TabIndex = 2
        Me.cmdVerwaltung.Text = "Verwaltung"
        Me.cmdVerwaltung.UseVisualStyleBackColor = True
        '
        'cmsVewaltung
        '
        Me.cmsVewaltung.ImageScalingSize = New System.Drawing.Size(DocKey, DocKey)
        Me.cmsVewaltung.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuZylnrAendern, Me.cmnSchluesselimportMusiktheater, Me.cmnuImportMusik, Me.ZuweisungLANSAFEN, Me.SchlüsselimportZuweisungZylinderTürIKValsazaToolStripMenuItem, Me.cmnuSchluesselabgleich, Me.ToolStripSeparator3, Me.AnazhlDesEigenschaftenexportesToolStripMenuItem, Me.cmdVerwaltungAnzahlPublish, Me.ToolStripSeparator4})
        Me.cmsVewaltung.Name = "ContextMenuStrip1"
        Me.cmsVewaltung.Size = New System.Drawing.Size(368, 195)
        '
        'cmnuZylnrAendern
        '
        Me.cmnuZylnrAendern.Enabled = False
        Me.cmnuZylnrAendern.Name = "cmnuZylnrAendern"
        Me.cmnuZylnrAendern.Size = New System.Drawing.Size(367, 22)
        Me.cmnuZylnrAendern.Text = "Zylinder- Schlüsselnummer ändern"
        '
        'cmnSchluesselimportMusiktheater
        '
        Me.cmnSchluesselimportMusiktheater.Enabled = False
        Me.cmnSchluesselimportMusiktheater.Name = "cmnSchluesselimportMusiktheater"
        Me.cmnSchluesselimportMusiktheater.Size = New System.Drawing.Size(367, 22)
        Me.cmnSchluesselimportMusiktheater.Text = "Schlüsselimport Zuweisung Räume Musiktheater"
        '
        'cmnuImportMusik
        '
        Me.cmnuImportMusik.Enabled = False
        Me.cmnuImportMusik.Name = "cmnuImportMusik"
        Me.cmnuImportMusik.Size = New System.Drawing.Size(367, 22)
        Me.cmnuImportMusik.Text = "Schlüsselimport Zuweisung Räume Musiktheater"
        '
        'ZuweisungLANSAFEN
        '
        Me.ZuweisungLANSAFEN.Enabled = False
        Me.ZuweisungLANSAFEN.Name = "ZuweisungLANSAFEN"
        Me.ZuweisungLANSAFEN.Size = New System.Drawing.Size(367, 22)
        Me.ZuweisungLANSAFEN.Text = "Schlüsselimport Zuweisung zu Räumen LANSAFEN"
        '
        'SchlüsselimportZuweisungZylinderTürIKValsazaToolStripMenuItem
        '
        Me.SchlüsselimportZuweisungZylinderTürIKValsazaToolStripMenuItem.Name = "SchlüsselimportZuweisungZylinderTürIKValsazaToolStripMenuItem"
        Me.SchlüsselimportZuweisungZylinderTürIKValsazaToolStripMenuItem.Size = New System.Drawing.Size(367, 22)
        Me.SchlüsselimportZuweisungZylinderTürIKValsazaToolStripMenuItem.Text = "Schlüsselimport Zuweisung Zylinder-Tür LANSAFEN-alleno"
        '
        'cmnuSchluesselabgleich
        '
        Me.cmnuSchluesselabgleich.Enabled = False
        Me.cmnuSchluesselabgleich.Name = "cmnuSchluesselabgleich"
        Me.cmnuSchluesselabgleich.Size = New System.Drawing.Size(367, 22)
        Me.cmnuSchluesselabgleich.Text = "Schlüsselabgleich Musiktheater"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(364, 6)
        '
        'AnazhlDesEigenschaftenexportesToolStripMenuItem
        '
        Me.AnazhlDesEigenschaftenexportesToolStripMenuItem.Name = "AnazhlDesEigenschaftenexportesToolStripMenuItem"
        Me.AnazhlDesEigenschaftenexportesToolStripMenuItem.Size = New System.Drawing.Size(367, 22)
        Me.AnazhlDesEigenschaftenexportesToolStripMenuItem.Text = "Anazhl des Eigenschaftenexports"
        '
        'cmdVerwaltungAnzahlPublish
        '
        Me.cmdVerwaltungAnzahlPublish.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmdVerwaltungAnzahlPublish.Name = "cmdVerwaltungAnzahlPublish"
        Me.cmdVerwaltungAnzahlPublish.Size = New System.Drawing.Size(100, 23)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(364, 6)
        '
        'cmdPrint
        '
        Me.cmdPrint.ContextMenuStrip = Me.cmsPrinter
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(180, 3)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(38, 23)
        Me.cmdPrint.TabIndex = 0
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmsPrinter
        '
        Me.cmsPrinter.ImageScalingSize = New System.Drawing.Size(DocKey, DocKey)
        Me.cmsPrinter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuTuerZuweisung, Me.cmnuBerichtSchlPers, Me.cmnuBerichtAnlageSchlHistorie, Me.cmnuBerichtPersSchlHistorie, Me.cmnuRaumhistorie, Me.cmnuReportUebersicht})
        Me.cmsPrinter.Name = "cmsPrinter"
        Me.cmsPrinter.Size = New System.Drawing.Size(283, 114)
        '
        'cmnuTuerZuweisung
        '
        Me.cmnuTuerZuweisung.Name = "cmnuTuerZuweisung"
        Me.cmnuTuerZuweisung.Size = New System.Drawing.Size(282, 22)
        Me.cmnuTuerZuweisung.Text = "Alle Zuweisungen zu einer Tür anzeigen"
        '
        'cmnuBerichtSchlPers
        '
        Me.cmnuBerichtSchlPers.Name = "cmnuBerichtSchlPers"
        Me.cmnuBerichtSchlPers.Size = New System.Drawing.Size(282, 22)
        Me.cmnuBerichtSchlPers.Text = "Historie Personen/Schlüssel"
        '
        'cmnuBerichtAnlageSchlHistorie
        '
        Me.cmnuBerichtAnlageSchlHistorie.Name = "cmnuBerichtAnlageSchlHistorie"
        Me.cmnuBerichtAnlageSchlHistorie.Size = New System.Drawing.Size(282, 22)
        Me.cmnuBerichtAnlageSchlHistorie.Text = "Person Schlüssel in Besitz"
        '
        'cmnuBerichtPersSchlHistorie
        '
        Me.cmnuBerichtPersSchlHistorie.Name = "cmnuBerichtPersSchlHistorie"
        Me.cmnuBerichtPersSchlHistorie.Size = New System.Drawing.Size(282, 22)
        Me.cmnuBerichtPersSchlHistorie.Text = "Personen Schlüsselhistorie"
        '
        'cmnuRaumhistorie
        '
        Me.cmnuRaumhistorie.Name = "cmnuRaumhistorie"
        Me.cmnuRaumhistorie.Size = New System.Drawing.Size(282, 22)
        Me.cmnuRaumhistorie.Text = "Raumhistorie"
        '
        'cmnuReportUebersicht
        '
        Me.cmnuReportUebersicht.Name = "cmnuReportUebersicht"
        Me.cmnuReportUebersicht.Size = New System.Drawing.Size(282, 22)
        Me.cmnuReportUebersicht.Text = "Berichtsübersicht der Schließanlage"
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel4.Controls.Add(Me.cmdImpExp)
        Me.FlowLayoutPanel4.Controls.Add(Me.cmdHervorhebungLoeschen)
        Me.FlowLayoutPanel4.Controls.Add(Me.cmdVerwaltung)
        Me.FlowLayoutPanel4.Controls.Add(Me.cmdPrint)
        Me.FlowLayoutPanel4.Controls.Add(Me.cmdRueckgabe)
        Me.FlowLayoutPanel4.Controls.Add(Me.cmdAusgabe)
        Me.FlowLayoutPanel4.Controls.Add(Me.bSchlSuche)
        Me.FlowLayoutPanel4.Controls.Add(Me.chkShowinaktive)
        Me.FlowLayoutPanel4.Controls.Add(Me.chkShowAssigns)
        Me.FlowLayoutPanel4.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(481, 75)
        Me.FlowLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(545, 58)
        Me.FlowLayoutPanel4.TabIndex = 11
        '
        'cmdRueckgabe
        '
        Me.cmdRueckgabe.Image = CType(resources.GetObject("cmdRueckgabe.Image"), System.Drawing.Image)
        Me.cmdRueckgabe.Location = New System.Drawing.Point(130, 3)
        Me.cmdRueckgabe.Name = "cmdRueckgabe"
        Me.cmdRueckgabe.Size = New System.Drawing.Size(44, 23)
        Me.cmdRueckgabe.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.cmdRueckgabe, "Schlüsselrückgabe für eine Person über mehrere Schließanlagen")
        Me.cmdRueckgabe.UseVisualStyleBackColor = True
        '
        'cmdAusgabe
        '
        Me.cmdAusgabe.Image = CType(resources.GetObject("cmdAusgabe.Image"), System.Drawing.Image)
        Me.cmdAusgabe.Location = New System.Drawing.Point(62, 3)
        Me.cmdAusgabe.Name = "cmdAusgabe"
        Me.cmdAusgabe.Size = New System.Drawing.Size(62, 23)
        Me.cmdAusgabe.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmdAusgabe, "Schlüsselausgabe für eine Person über mehrere Schließanlagen")
        Me.cmdAusgabe.UseVisualStyleBackColor = True
        Me.cmdAusgabe.Visible = False
        '
        'bSchlSuche
        '
        Me.bSchlSuche.BackgroundImage = My.Resources.Resources.PersonSelect
        Me.bSchlSuche.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.bSchlSuche.Location = New System.Drawing.Point(18, 3)
        Me.bSchlSuche.Name = "bSchlSuche"
        Me.bSchlSuche.Size = New System.Drawing.Size(38, 23)
        Me.bSchlSuche.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.bSchlSuche, "Schließanlage zu einem Schlüssel suchen")
        Me.bSchlSuche.UseVisualStyleBackColor = True
        '
        'chkShowinaktive
        '
        Me.chkShowinaktive.AutoSize = True
        Me.chkShowinaktive.Location = New System.Drawing.Point(356, 32)
        Me.chkShowinaktive.Name = "chkShowinaktive"
        Me.chkShowinaktive.Size = New System.Drawing.Size(186, 17)
        Me.chkShowinaktive.TabIndex = 13
        Me.chkShowinaktive.Text = "Inaktive Schließanlagen anzeigen"
        Me.chkShowinaktive.UseVisualStyleBackColor = True
        '
        'chkShowAssigns
        '
        Me.chkShowAssigns.AutoSize = True
        Me.chkShowAssigns.Location = New System.Drawing.Point(214, 32)
        Me.chkShowAssigns.Name = "chkShowAssigns"
        Me.chkShowAssigns.Size = New System.Drawing.Size(136, 17)
        Me.chkShowAssigns.TabIndex = 13
        Me.chkShowAssigns.Text = "Zuweisungen anzeigen"
        Me.chkShowAssigns.UseVisualStyleBackColor = True
        '
        'SmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.FlowLayoutPanel4)
        Me.Controls.Add(Me.panTop)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbSchliessanlage)
        Me.Controls.Add(Me.cmdReload)
        Me.Controls.Add(Me.lblRights)
        Me.Name = "SmMain"
        Me.Size = New System.Drawing.Size(1035, 758)
        Me.cmnuSM.ResumeLayout(False)
        Me.cmnuSM.PerformLayout()
        Me.cmnuSMZ.ResumeLayout(False)
        Me.cmnuSMZ.PerformLayout()
        Me.cmnuSMK.ResumeLayout(False)
        Me.cmnuSMK.PerformLayout()
        Me.cmnuSMF.ResumeLayout(False)
        Me.TabPagePersonal.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        CType(Me.dgPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuSMPer.ResumeLayout(False)
        Me.cmnuSMPer.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.TabPageFirmen.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        CType(Me.dgFirma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSchluessel.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        CType(Me.dgSchluessel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageZylinder.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.dgZylinder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dgSelectedTueren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTuerZylinder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuZoomto.ResumeLayout(False)
        Me.TabPageAnlage.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        CType(Me.dgAnlagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.cmsVewaltung.ResumeLayout(False)
        Me.cmsVewaltung.PerformLayout()
        Me.cmsPrinter.ResumeLayout(False)
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
