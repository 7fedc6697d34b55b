' Builds and loads the key-management plug-in control, a partial class. The constructor reads four
' security policies into fields and registers each grid with a service provider. The Load handler
' then resolves the data source, registers the data provider, builds the header and creates
' document categories. It also reads the publish limit and, if rights allow, fills the
' locking-system list. Berechtigungen and LoadBerechtigung show, hide or disable controls by
' comparing policy GroupLevel values and read/write flags. The list loaders query the database,
' filter or enrich rows, bind the grids, restore the remembered selection and scroll position, and
' close the connection in Finally.
Imports System.ComponentModel.Design
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
Imports TORTERIO.Interfaces
Imports System.Data.Common
Imports TORTERIO.BLL.Exceptions
Imports TORTERIO.RKVView.CommonUIControls

Imports TORTERIO.BLL.DRARALIO.FReports

Partial Public Class SmMain
    Inherits AbstractPlugInUC

    ''' <summary>
    ''' Each _Id/_FirstVisibleRowIndex pair starts at -1, meaning nothing is remembered. The list
    ''' loaders only restore a selection or a scroll position when the value is not -1.
    ''' </summary>
    Private m_LastSelected_Id_SA As Integer = -1
    Private m_FirstVisibleRowIndex_SA As Integer = -1
    Private m_LastSelected_Id_Zyl As Integer = -1
    Private m_FirstVisibleRowIndex_Zyl As Integer = -1
    Private m_LastSelected_Id_Key As Integer = -1
    Private m_FirstVisibleRowIndex_Key As Integer = -1
    Private m_LastSelected_Id_Per As Integer = -1
    Private m_FirstVisibleRowIndex_Per As Integer = -1
    Private m_SortZylinder As String = "DESC"
    Private m_RkvIDTuer As String = ""
    Private m_rkvid As String = ""
    Private m_UnterscheidungZoom As String = ""
    Private m_ReportWindows As New Dictionary(Of Guid, TORTERIO.BLL.DRARALIO.FReports)
    ''' <summary>
    ''' Filled in the Load handler from the property service, with 0 when the setting is absent, and
    ''' shown on cmdVerwaltungAnzahlPublish.
    ''' </summary>
    Private m_PublishMaxAnzahl As Integer = 0
    Private m_TuerIDSReport As String = ""
    Private m_CountZylTuer As Integer = 0
    Private m_SelKey As String = ""
    Private m_arrRKVIds As New ArrayList

    ''' <summary>
    ''' InitializeComponent has to run first, because the grids registered below are created there.
    ''' The four policies are read once and cached in fields that LoadBerechtigung and
    ''' FillSMAnlagenliste check later.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedName) ' Schluessel
        m_SecPolicySAAusRueckgabe = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedNameSAAusgabeRueckgabe)
        m_SecPolicyZylSchlnrAendern = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedNameZylSchlnrAendern)
        m_SecPolicyBerichtPerson = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedNameBerichtPerson)
        hlp.InitializeHelpNamespaceFromType(GetType(SmMain))
        Tools.DataGridViewServiceProvider.Register(dgAnlagen)
        Tools.DataGridViewServiceProvider.Register(dgZylinder)
        Tools.DataGridViewServiceProvider.Register(dgSchluessel)
        Tools.DataGridViewServiceProvider.Register(dgFirma)
        Tools.DataGridViewServiceProvider.Register(dgTuerZylinder)
        Tools.DataGridViewServiceProvider.Register(dgPersonal)
        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgSelectedTueren)
    End Sub
    Public Shared p_DataType As String = "System.String"
    ''' <summary>
    ''' Shared, so the value lives in the shared backing field and is the same for every instance of
    ''' the control.
    ''' </summary>
    Public Shared Property SelRaumIDs() As String()
        Get
            Return m_SelRaumIDS
        End Get
        Set(ByVal value As String())
            m_SelRaumIDS = value
        End Set
    End Property
    ''' <summary>
    ''' Shared flag, also stored in a shared field, so every instance sees the last value set.
    ''' </summary>
    Public Shared Property ShowAssignsChecked() As Boolean
        Get
            Return m_ShowAssignsChecked
        End Get
        Set(ByVal value As Boolean)
            m_ShowAssignsChecked = value
        End Set
    End Property
    ''' <summary>
    ''' Order matters here: m_datasource must be resolved before RegisterProvider and
    ''' AddDocCategories, which both pass it on. The grids are only filled after Berechtigungen
    ''' reports that the user may at least read.
    ''' </summary>
    Public Sub SM_onload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ParentForm.Icon = System.Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)

        m_datasource = XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)
        m_PlugInManager = PlugInManager

        RegisterProvider()
        LoadHeader()
        AddDocCategories(m_datasource)


        '--------------------- 25.03.2019----------------
        m_PublishMaxAnzahl = TORTERIO.PropertyService.Get(Of Integer)("RKVView.Schluesselmanagement.PublishMaxAnzahl", 0)
        ' The integer is converted to text implicitly. When the setting is missing, the button
        ' shows "0".
        cmdVerwaltungAnzahlPublish.Text = m_PublishMaxAnzahl

        '-----------------------------------------------
        If Berechtigungen() Then
            If m_datasource IsNot Nothing Then

                ' With auto-generation off, binding a DataTable shows only the designer-defined
                ' columns. The columns hidden by name in Berechtigungen are therefore the only
                ' ones that can appear.
                dgAnlagen.AutoGenerateColumns = False
                dgZylinder.AutoGenerateColumns = False
                dgSchluessel.AutoGenerateColumns = False
                dgFirma.AutoGenerateColumns = False
                dgTuerZylinder.AutoGenerateColumns = False
                dgPersonal.AutoGenerateColumns = False
                dgSelectedTueren.AutoGenerateColumns = False
                LoadCBSchliessanlage("")


                ' The Anlagen list and the door ids are loaded only when the selected value of the
                ' combo box evaluates as True.
                If cbSchliessanlage.SelectedValue Then
                    FillSMAnlagenliste()
                    Call alleTuerIDs()
                    ' Runs the permission rules a second time after the grid is bound, so the
                    ' column visibility is applied again. The return value is ignored here.
                    Berechtigungen()

                End If
            Else
                ' Shown when GetDataSource returned Nothing, that is, when no connection could be
                ' set up.
                lblRights.Text = "Es konnte keine zur Datenbank hergestellt werden."
            End If
        End If
        LoadBerechtigung()
        RegisterSearchProvider()
    End Sub

    ''' <summary>
    ''' Creates the header, titles it and docks it to fill panTop. Reports are disabled when the
    ''' main policy grants neither read nor write. Help and report clicks go to cmdHelp_Click and
    ''' cmdReport_Click.
    ''' </summary>
    Private Sub LoadHeader()
        Dim ucH As New ucHeader()
        Me.panTop.Controls.Add(ucH)
        ucH.Title = "Schlüsselmanagement"
        Dim lroSecPolicyMN As DRARALIOSecurityPolicy
        lroSecPolicyMN = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedName)
        If Not (lroSecPolicyMN.AllowRead Or lroSecPolicyMN.AllowWrite) Then
            'read
            ucH.EnableReports = False
        End If


        AddHandler ucH.HelpClicked, AddressOf cmdHelp_Click
        AddHandler ucH.ReportClicked, AddressOf cmdReport_Click
        ucH.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Overwrites an existing entry of the same name instead of calling Add. Loading the control
    ''' again therefore does not throw a duplicate-key exception.
    ''' </summary>
    Private Sub RegisterProvider()
        m_DataProvider = New Schluesselmanagement.SMDataProvider(PlugInManager, m_datasource)
        If PlugInManager.ElementsDataProviders.ContainsKey(m_DataProvider.Name) Then
            PlugInManager.ElementsDataProviders(m_DataProvider.Name) = m_DataProvider
        Else
            PlugInManager.ElementsDataProviders.Add(m_DataProvider.Name, m_DataProvider)
        End If
    End Sub

    ''' <summary>
    ''' Shared, so it can be called without an instance. It creates one category under DocCat and
    ''' three word entries for the Doc, DocKey and DocZyl ids.
    ''' </summary>
    Public Shared Sub AddDocCategories(ByVal ds As TORTERIODataSource)
        FMDocuments.CreateCategory(ds, DocCat, SmMain.ProvidedName, "Dokumente", SmMain.ProvidedName)
        FMDocuments.CreateWord(ds, DocCat, SmMain.Doc, "DokumenteSchluesselmanagement")
        FMDocuments.CreateWord(ds, DocCat, SmMain.DocKey, "DokumenteSchluesselmanagementKey")
        FMDocuments.CreateWord(ds, DocCat, SmMain.DocZyl, "DokumenteSchluesselmanagementZylinder")

    End Sub
    '-----------------------Berechtigungen---------------------------------------------------
    Private Sub LoadBerechtigung()
        ' Thresholds are inclusive: a GroupLevel of 500 shows the issue/return buttons and room
        ' history, while 501 hides them. cmnuBerichtSchlPers is hidden in both branches.
        Try

            If m_SecPolicySAAusRueckgabe.GroupLevel <= 500 Then
                cmdAusgabe.Visible = True
                cmdRueckgabe.Visible = True
                cmnuBerichtSchlPers.Visible = False
                cmnuRaumhistorie.Visible = True
            Else
                cmdAusgabe.Visible = False
                cmdRueckgabe.Visible = False
                cmnuBerichtSchlPers.Visible = False
                cmnuRaumhistorie.Visible = False
            End If
            If m_SecPolicyZylSchlnrAendern.GroupLevel <= 500 Then
                cmnuZylnrAendern.Enabled = True
            Else
                cmnuZylnrAendern.Enabled = False
            End If
            ' Needs both level 100 or below and write access. Otherwise the personal key-history
            ' report depends only on the report policy being exactly 500, so level 400 hides it
            ' just like 600.
            If m_SecPolicy.GroupLevel <= 100 AndAlso m_SecPolicy.AllowWrite Then
                chkShowinaktive.Visible = True
                bSchlSuche.Visible = True
                cmnuBerichtPersSchlHistorie.Visible = True
                cmnuBerichtAnlageSchlHistorie.Visible = True
            Else
                chkShowinaktive.Visible = False
                bSchlSuche.Visible = False
                cmnuBerichtAnlageSchlHistorie.Visible = False
                If m_SecPolicyBerichtPerson.GroupLevel = 500 Then
                    cmnuBerichtPersSchlHistorie.Visible = True
                Else
                    cmnuBerichtPersSchlHistorie.Visible = False
                End If
            End If
        Catch ex As Exception
            ' Errors are shown through LogHandler and not rethrown, so the Load handler keeps
            ' going.
            TORTERIO.LogHandler.ShowError(GetType(SmMain), "Fehler beim Ausführen der Berechtigung " & ControlChars.NewLine & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True unless the main policy lacks both read and write. In that case it disables the
    ''' system combo box, the tabs and import/export, and shows lblRights. The result is set by
    ''' assigning to the function name.
    ''' </summary>
    Public Function Berechtigungen() As Boolean

        Dim lroSecPolicyMN As DRARALIOSecurityPolicy
        lroSecPolicyMN = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedName)
        Berechtigungen = True
        If Not (lroSecPolicyMN.AllowRead Or lroSecPolicyMN.AllowWrite) Then
            'read
            cbSchliessanlage.Enabled = False
            TabControl1.Enabled = False
            cmdImpExp.Enabled = False
            lblRights.Visible = True
            Berechtigungen = False
        Else
            ' Above level 300, read-only users lose all add, delete, assign, copy and return
            ' columns. Users who can also write keep key assignment, key return, key copy and the
            ' person controls. At 300 or below nothing in this block is hidden.
            If lroSecPolicyMN.GroupLevel > 300 And Not lroSecPolicyMN.AllowWrite And lroSecPolicyMN.AllowRead Then
                dgAnlagen.Columns("coldel").Visible = False
                HinzufuegenToolStripMenuItem.Visible = False

                dgZylinder.Columns("colZylTuerDelete").Visible = False
                dgZylinder.Columns("colZylTuer").Visible = False
                dgZylinder.Columns("colZuweisen").Visible = False
                HinzufuegenToolStripMenuItem1.Visible = False

                dgZylinder.Columns("coZylinderDel").Visible = False
                dgZylinder.Columns("colZylinderKopieren").Visible = False

                dgSchluessel.Columns("colKeyPerZuweisen").Visible = False
                dgSchluessel.Columns("colKeyRueckgabe").Visible = False
                dgSchluessel.Columns("colKeyDel").Visible = False
                dgSchluessel.Columns("colCopyKey").Visible = False
                ToolStripMenuItem1.Visible = False


                dgFirma.Columns("colDelFirma").Visible = False
                cmnuSMF.Enabled = False

                ckPerson.Visible = False
                dgPersonal.Columns("colRueckgabe").Visible = False
                dgPersonal.Columns("colKeyToPerson").Visible = False
            ElseIf lroSecPolicyMN.GroupLevel > 300 And lroSecPolicyMN.AllowWrite And lroSecPolicyMN.AllowRead Then
                dgAnlagen.Columns("coldel").Visible = False
                HinzufuegenToolStripMenuItem.Visible = False

                dgZylinder.Columns("colZylTuerDelete").Visible = False
                dgZylinder.Columns("colZylTuer").Visible = False
                dgZylinder.Columns("colZuweisen").Visible = False
                dgZylinder.Columns("coZylinderDel").Visible = False
                dgZylinder.Columns("colZylinderKopieren").Visible = False
                HinzufuegenToolStripMenuItem1.Visible = False

                dgSchluessel.Columns("colKeyDel").Visible = False
                ToolStripMenuItem1.Visible = False

                dgFirma.Columns("colDelFirma").Visible = False
                cmnuSMF.Enabled = False

            End If

            ' Import/export and the sub-key column are shown only at level 100 or below. For
            ' example, 100 shows them and 101 hides them.
            If lroSecPolicyMN.GroupLevel <= 100 Then
                ' kein= bzw userlevel
                cmdImpExp.Visible = True
                colUnterschluessel.Visible = True
            Else
                cmdImpExp.Visible = False
                colUnterschluessel.Visible = False

            End If

        End If

    End Function

#Region "Schluesselausgabe/ Rueckgabe "

#End Region

#Region " Anlage Schluesselanlage "

    ''' <summary>
    ''' Builds a comma-separated list of every door id in the assignment table into m_alleTuerIds.
    ''' Rows 5 and 7 give "5,7," and TrimEnd makes that "5,7". An empty table leaves "".
    ''' </summary>
    Private Sub alleTuerIDs()
        Try
            m_alleTuerIds = ""
            Dim dt As DataTable = m_datasource.RunQuery("select tuer_id from t_schlm_zuweisung_tuer_sonst")
            For Each dr As DataRow In dt.Rows
                m_alleTuerIds &= dr("tuer_id") & ","
            Next
            m_alleTuerIds = m_alleTuerIds.TrimEnd(","c)
        Catch ex As Exception

        Finally
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the locking-system query, binds it to dgAnlagen, and for levels above 100 first drops
    ''' the rows the user may not read.
    ''' </summary>
    Public Sub FillSMAnlagenliste()
        Try
            dgAnlagen.SuspendLayout()
            Dim strSQL As String = ""
            strSQL &= "SELECT     T_SCHLM_ANLAGE.ID, T_SCHLM_ANLAGE.NAME  + case when inaktiv = 1 then ' (inaktiv)' else '' end as name, T_SCHLM_ANLAGE.nr,Lieg_id,wirtschaftskoerper as Lieg_name,obj.bez as Obj_name," & ControlChars.NewLine
            ' Counts the documents whose RKV_ID is the property id, a dash and the system id. For
            ' example, property "L1" with system 7 matches RKV_ID "L1-7".
            strSQL &= "'Dokumente (' + convert(nvarchar,(select COUNT(*) from T_DOC_EXT where CategoryID=" & DocCat & " and WID=" & Doc & " and RKV_ID= t_schlm_anlage.lieg_id  + '-' + convert(nvarchar,T_SCHLM_ANLAGE.ID))) + ')' as Dokumente" & ControlChars.NewLine
            strSQL &= ",isnull(inaktiv,0) as inaktiv" & ControlChars.NewLine
            strSQL &= "  from t_schlm_anlage" & ControlChars.NewLine
            strSQL &= "left join t_liegenschaft lieg on lieg.LIEGID = t_schlm_anlage.LIEG_ID" & ControlChars.NewLine
            strSQL &= "left join T_OBJEKT obj on obj.LIEGID = T_SCHLM_ANLAGE.LIEG_ID and obj.OBJID = T_SCHLM_ANLAGE.OBJ_ID" & ControlChars.NewLine
            ' Rows whose nr is empty (or null) are excluded.
            strSQL &= " where len(nr + '') > 0" & ControlChars.NewLine
            ' Inactive systems are left out unless chkShowinaktive is checked. Rows shown with it
            ' keep the " (inaktiv)" suffix added to the name.
            If Not chkShowinaktive.Checked Then
                strSQL &= "and (inaktiv = 0 or inaktiv is null)" & ControlChars.NewLine
            End If
            strSQL &= "ORDER BY T_SCHLM_ANLAGE.NAME @t_schlm_anlageID" & ControlChars.NewLine


            ' Removes the placeholder so the list is ordered by name only.
            strSQL = strSQL.Replace("@t_schlm_anlageID", "")

            ' Level 100 or below sees every row without any per-property check.
            If m_SecPolicy.GroupLevel <= 100 Then
                dgAnlagen.DataSource = m_datasource.RunQuery(strSQL)

            Else
                Dim sCurrentRKVId As String = String.Empty
                ' Only above 500 is the user's current assignment loaded. Its RKVId limits the
                ' rows to one property; without an assignment it stays empty and every row is
                ' dropped.
                If m_SecPolicy.GroupLevel > 500 Then
                    ' Lieg Id vom User bestimmen
                    Dim belegung As TORTERIO.BLL.BelegungRow = FMBelegungLayer.GetCurrentUserBelegung(m_datasource, DRARALIOSecurityProvider.CurrentUser.PNR)
                    If belegung IsNot Nothing Then
                        sCurrentRKVId = belegung.RKVId
                    End If
                End If
                Dim dt As DataTable = m_datasource.RunQuery(strSQL)
                Dim liDeleteIds As New ArrayList
                Dim lroSecPolicyLieg As DRARALIOSecurityPolicy
                For Each row As DataRow In dt.Rows
                    Try
                        ' From 101 to 500, a row stays when the property-dependent policy for its
                        ' LIEG_ID allows read. Above 500, the LIEG_ID must also equal the first
                        ' six characters of the user's RKVId, so "123456-01" keeps only LIEG_ID
                        ' "123456".
                        If m_SecPolicy.GroupLevel <= 500 Then
                            lroSecPolicyLieg = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, row("LIEG_ID").ToString())

                            If m_SecPolicy.GroupLevel <= 500 And lroSecPolicyLieg.AllowRead Then
                                ' OK
                            Else
                                liDeleteIds.Add(row)
                            End If
                        ElseIf m_SecPolicy.GroupLevel > 500 Then

                            If sCurrentRKVId = String.Empty OrElse row("LIEG_ID").ToString() <> sCurrentRKVId.Substring(0, 6) Then
                                liDeleteIds.Add(row)
                            Else
                                lroSecPolicyLieg = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, row("LIEG_ID").ToString() & "")
                                If lroSecPolicyLieg.AllowRead Then
                                    'ok
                                Else
                                    liDeleteIds.Add(row)
                                End If
                            End If

                        End If

                    Catch ex As Exception
                        'LieglId nicht leer
                        TORTERIO.LogHandler.LogError(GetType(SmMain), "Prüfung Rechte", ex)
                        ' A row whose rights cannot be checked is not shown.
                        liDeleteIds.Add(row)
                    End Try
                Next
                ' Rows are removed after the loop, not inside it, because removing from dt.Rows
                ' while For Each walks it would break the enumeration.
                For Each rowD As DataRow In liDeleteIds
                    dt.Rows.Remove(rowD)
                Next
                ' Marks the remaining rows unchanged before binding.
                dt.AcceptChanges()
                dgAnlagen.DataSource = dt
            End If
            ' Re-selects the first row whose colSAAutoId cell equals the remembered id. If the row
            ' is gone, nothing is selected.
            If Me.m_LastSelected_Id_SA <> -1 Then
                'versuch der letzten selektierten neu zu selektieren
                For Each row As DataGridViewRow In dgAnlagen.Rows
                    If row.Cells(Me.colSAAutoId.Name).Value = Me.m_LastSelected_Id_SA Then
                        row.Selected = True
                        Exit For
                    End If
                Next
            End If

            ' The scroll position is only restored when the grid has at least one row.
            If dgAnlagen.Rows.Count > 0 AndAlso Me.m_FirstVisibleRowIndex_SA <> -1 Then
                dgAnlagen.FirstDisplayedScrollingRowIndex = m_FirstVisibleRowIndex_SA
            End If
            dgAnlagen.Focus()
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Anlagenliste", MsgBoxStyle.Critical)
        Finally
            ' Runs even after an error, so the grid layout resumes and the connection is closed.
            dgAnlagen.ResumeLayout()
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try

    End Sub
#End Region

#Region " Zylinderliste "

    ''' <summary>
    ''' Loads the cylinders of the selected system. It can add the assigned doors and people, then
    ''' binds the result, restores selection and scroll, and sets the count labels.
    ''' </summary>
    Public Sub FillSMZylinderliste()
        Try
            Dim v As New DataView
            Dim dgSort As String = ""

            ' When the grid is already bound, its DataSource is read as a DataView so the current
            ' sort string can be applied again after rebinding.
            If dgZylinder.DataSource IsNot Nothing Then
                v = dgZylinder.DataSource
                dgSort = v.Sort
            End If

            dgZylinder.SuspendLayout()

            Dim strSQL As String = DBLayer.GetsqlSMZylinderliste()
            ' The system id from the combo box is passed as the anlagenId parameter and not
            ' concatenated into the SQL.
            Dim m_dtZ As DataTable = m_datasource.RunQuery(strSQL, New System.Data.Common.DbParameter() {m_datasource.GetNewParameter("anlagenId", cbSchliessanlage.SelectedValue)})
            If chkShowAssigns.Checked Then
                Dim hTueren As New Dictionary(Of String, String)
                m_dtZ.Columns.Add("ZugewieseneTueren")
                ' Each door is labelled with its door number when that is non-empty, and with its
                ' RKV_ID otherwise.
                Dim qry As String = "select sonst.ZYLINDER_NR,case when len(tuer.TUERNUMMER) > 0 then tuer.tuernummer else tuer.RKV_ID end  as tuernummer
												From T_SCHLM_ZUWEISUNG_TUER_SONST sonst
													left join qrr_tuer tuer on tuer.RKV_ID = sonst.TUER_ID
												 Where sonst.ANLAGEN_ID = @anlage"
                Dim dt As DataTable = m_datasource.RunQuery(qry, New System.Data.Common.DbParameter() {m_datasource.GetNewParameter("anlage", cbSchliessanlage.SelectedValue)})
                For Each dr As DataRow In dt.Rows
                    ' Only the first door seen per cylinder number is kept. If cylinder Z1 is
                    ' assigned to doors A then B, the grid shows A.
                    If Not hTueren.ContainsKey(dr("zylinder_nr").ToString) Then
                        hTueren.Add(dr("zylinder_nr").ToString, dr("tuernummer").ToString)
                    End If
                Next

                m_dtZ.Columns.Add("zugPers")
                ' The people assigned per cylinder are joined with "; ", so ["P1","P2"] becomes
                ' "P1; P2". A cylinder with no entry gets an empty string.
                Dim peopleCylinderDictionary As Dictionary(Of String, List(Of String)) = DBLayer.GetPeopleCylinderAssigns(m_datasource, cbSchliessanlage.SelectedValue)
                For Each drZ As DataRow In m_dtZ.Rows
                    Dim zylNr = drZ("zylinder_nr")

                    If hTueren.ContainsKey(zylNr.ToString) Then
                        drZ("ZugewieseneTueren") = hTueren.Item(zylNr.ToString)
                    End If

                    Dim peopleList As List(Of String) = Nothing
                    If Not peopleCylinderDictionary.TryGetValue(zylNr, peopleList) Then
                        peopleList = New List(Of String)
                    End If

                    drZ("zugPers") = String.Join("; ", peopleList)
                Next
            End If

            ' The local table shadows the field of the same name. Copying it into the field lets
            ' other members of the class work with the bound data.
            Me.m_dtZ = m_dtZ
            dgZylinder.DataSource = Me.m_dtZ
            lbFilterZylinder.Text = "Anzahl: " & Me.m_dtZ.Rows.Count

            If Me.m_LastSelected_Id_Zyl <> -1 Then
                'versuch der letzten selektierten neu zu selektieren
                For Each row As DataGridViewRow In dgZylinder.Rows
                    If row.Cells(Me.colZAutoId.Name).Value = Me.m_LastSelected_Id_Zyl Then
                        row.Selected = True
                        Exit For
                    End If
                Next
            End If
            ' Scrolling is restored only when the remembered index exists: index 12 needs at least
            ' 13 rows.
            If m_FirstVisibleRowIndex_Zyl <> -1 And dgZylinder.Rows.Count > m_FirstVisibleRowIndex_Zyl Then
                dgZylinder.FirstDisplayedScrollingRowIndex = m_FirstVisibleRowIndex_Zyl
            End If
            dgZylinder.Focus()
            TabPageZylinder.Text = "Zylinder (" & m_dtZ.Rows.Count & ")"
            Call FillListZylinder("")
            ' The assignment columns are shown only when chkShowAssigns is checked, which is also
            ' the only case in which their data columns were filled above.
            If Not chkShowAssigns.Checked Then
                dgZylinder.Columns("colZugewiesenSchluessel").Visible = False
                dgZylinder.Columns("colZugewieseneTuerZ").Visible = False
                dgZylinder.Columns("zugPerse").Visible = False
                dgZylinder.Columns("colVergeben").Visible = False
            Else
                dgZylinder.Columns("colZugewiesenSchluessel").Visible = True
                dgZylinder.Columns("colZugewieseneTuerZ").Visible = True
                dgZylinder.Columns("zugPerse").Visible = True
                dgZylinder.Columns("colVergeben").Visible = True
            End If
            If dgZylinder.DataSource IsNot Nothing AndAlso v.Sort <> String.Empty Then
                dgZylinder.DataSource = Me.m_dtZ.DefaultView
                v.Sort = dgSort
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Zylinderliste " & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Always resumes layout and closes the connection, including after the error message.
            dgZylinder.ResumeLayout()
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try

    End Sub

#End Region
End Class
