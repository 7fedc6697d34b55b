' Shows reports on one locking system's cylinders, doors, keys and key holders in a report viewer.
' The constructor stores a data source and the system's id as text. On load, the combo box is
' filled with embedded report definitions and their German titles. On the button click, the
' selected definition picks one SQL query, built by splicing the id into the text and run through
' the data source. The result table is bound under the dataset name the definition expects, and
' the system name and two logo paths are passed as report parameters before rendering.
Imports TORTERIO.XMLStructure
Imports System.Data.SqlClient
Imports Microsoft.Reporting.WinForms

Public Class ReportUebersicht
    ''' <summary>
    ''' Runs every SQL query of this form; each call returns a DataTable.
    ''' </summary>
    Private m_DataSource As TORTERIODataSource
    ''' <summary>
    ''' Locking-system id kept as text; it is checked as a Long on each click and then spliced
    ''' verbatim into every query.
    ''' </summary>
    Private m_AktuelleSAId As String
    ''' <summary>
    ''' InitializeComponent must run first so the designer controls exist; both arguments are stored
    ''' without checks.
    ''' </summary>
    Sub New(ByVal DataSource As TORTERIODataSource, ByVal SchliessanlagenId As String)
        InitializeComponent()
        m_DataSource = DataSource
        m_AktuelleSAId = SchliessanlagenId
    End Sub

    Private Sub Report_ueberischt_onload(sender As Object, e As EventArgs) Handles Me.Load
        ' Keys are embedded resource names of the report definitions, values are the titles shown
        ' to the user; a duplicate key would make Add throw.
        Dim zuordnung As New Dictionary(Of String, String)
        zuordnung.Add("GarlaRen.WoZyl.rdlc", "Wo ist welcher Zylinder eingebaut")
        zuordnung.Add("GarlaRen.WoSperrtKey.rdlc", "Wo sperrt welcher Schlüssel")
        zuordnung.Add("GarlaRen.WerWelchenKey.rdlc", "Wer hat welchen Schlüssel")
        zuordnung.Add("GarlaRen.WelchePersonHatWelchenSchlüssel.rdlc", "Welche Person hat welchen Schlüssel")
        zuordnung.Add("GarlaRen.Zylinderuebersicht.rdlc", "Zylinderübersicht")
        zuordnung.Add("GarlaRen.Zylinderuebersichtdetail.rdlc", "Zylinderübersicht Detail")
        zuordnung.Add("GarlaRen.Schluesseluebersicht.rdlc", "Schlüsselübersicht")
        zuordnung.Add("GarlaRen.Schluesseluebersichtdetail.rdlc", "Schlüsselübersicht Detail")
        cmbReports.DisplayMember = "Value"
        cmbReports.ValueMember = "Key"
        ' A BindingSource over the dictionary exposes KeyValuePair items, hence DisplayMember
        ' Value and ValueMember Key; SelectedValue is therefore the resource name that the click
        ' handler compares and loads.
        cmbReports.DataSource = New BindingSource(zuordnung, Nothing)
    End Sub

    Private Sub cmdShow_Click(sender As Object, e As EventArgs) Handles cmdShow.Click
        Try
            ' Clearing and resetting first means a second click does not keep the previous
            ' report's data sources or definition.
            repView.LocalReport.DataSources.Clear()
            repView.Reset()
            Dim saId As Long
            ' TryParse guards the later string splicing: an id such as "abc" stops here with a
            ' message instead of reaching SQL.
            If Not Long.TryParse(m_AktuelleSAId, saId) Then
                MsgBox("Fehler beim Laden des Berichts!" + "Ungültige Schließanlagen-Id.", vbOKOnly + MsgBoxStyle.Critical)
                Exit Sub
            End If
            Dim dr As DataRow
            ' Row 0 holds the system name used for the Schliessanlage parameter; if no row
            ' matches, Rows(0) throws and the Catch below shows the message.
            dr = m_DataSource.RunQuery("select name from t_schlm_anlage where id=" + m_AktuelleSAId).Rows(0)

            repView.LocalReport.EnableExternalImages = True
            ' Each branch builds one query, binds its table under the dataset name the chosen
            ' definition declares, and loads that definition; the names must match the .rdlc files
            ' exactly or rendering fails.
            If cmbReports.SelectedValue = "GarlaRen.WoZyl.rdlc" Then
                Dim query As String = "select tuer_id,zuw.zylinder_nr,zyl_name "
                query = query + ", TUER.AUSSEN,RAUM_AUSSEN.RAUMBUCHNUMMER as AussenRBN,RAUM_AUSSEN.TUERSNR as AussenTSN,TUER.INNEN,RAUM_INNEN.RAUMBUCHNUMMER as InnenRBN,RAUM_INNEN.TUERSNR as InnenTSN "
                query = query + " from t_schlm_zuweisung_tuer_sonst as zuw left join t_schlm_zylinder as zyl on zyl.ANLAGEN_ID=zuw.ANLAGEN_ID and zyl.ZYLINDER_NR=zuw.ZYLINDER_NR "
                ' The derived table TUER reads the inside and outside room ids out of the
                ' attributes text, starting after the marker ZU_RAUM_INNEN: (14 characters) or
                ' ZU_RAUM_AUSSEN: (15 characters) and stopping at the next '\n' sequence. For
                ' attributes "ZU_RAUM_INNEN:R1\n", the marker is at 1, the start is 15, the length
                ' is 17 - 15 = 2, and INNEN becomes "R1".
                query = query & "left join(select RKV_id,substring(attributes,charindex('ZU_RAUM_INNEN:',attributes)+14 , charindex('\n', attributes , charindex('ZU_RAUM_INNEN:',attributes)+14) - (charindex('ZU_RAUM_INNEN:',attributes) + 14)) as INNEN,substring(attributes,"
                query = query & "charindex('ZU_RAUM_AUSSEN:',attributes)+15 , charindex('\n', attributes , charindex('ZU_RAUM_AUSSEN:',attributes)+15) - (charindex('ZU_RAUM_AUSSEN:',attributes) + 15)) as AUSSEN from T_ITEMS_AREA where (GEWERK_ID = 47 or gewerk_id = 46)  and rkv_id is not null and end_date is null) AS TUER on TUER.RKV_ID=zuw.TUER_ID"
                ' Both room joins go to QRR_RAUM by RKV_ID to fetch the room-book number and door
                ' number for each side; left joins keep doors without room data.
                query = query & " left join QRR_RAUM as RAUM_INNEN on TUER.INNEN = RAUM_INNEN.RKV_ID "
                query = query & " left join QRR_RAUM as RAUM_AUSSEN on TUER.AUSSEN = RAUM_AUSSEN.RKV_ID "
                ' Yields one row per cylinder assignment, ordered by door id.
                query = query + " where zuw.anlagen_id =" + m_AktuelleSAId + " order by tuer_id"

                Dim dt As DataTable = m_DataSource.RunQuery(query)
                Dim rptDS As New ReportDataSource("SMReport_DataTable1", dt)
                repView.LocalReport.DataSources.Add(rptDS)
                repView.LocalReport.ReportEmbeddedResource = cmbReports.SelectedValue
            ElseIf cmbReports.SelectedValue = "GarlaRen.WoSperrtKey.rdlc" Then
                ' Starts from door assignments and follows the cylinder to every key assigned to
                ' it, keeping only distinct door, cylinder and key combinations.
                Dim query As String = "SELECT     distinct T_SCHLM_ZUWEISUNG_TUER_SONST.TUER_ID AS tuer_id, T_SCHLM_ZYLINDER.ZYLINDER_NR AS Expr3 , t_schlm_zuweisung_zylinder.schluessel_nr, t_schlm_schluessel.schl_name "
                query = query + ", TUER.AUSSEN,RAUM_AUSSEN.RAUMBUCHNUMMER as AussenRBN,RAUM_AUSSEN.TUERSNR as AussenTSN,TUER.INNEN,RAUM_INNEN.RAUMBUCHNUMMER as InnenRBN,RAUM_INNEN.TUERSNR as InnenTSN "
                query = query + " FROM T_SCHLM_ZUWEISUNG_TUER_SONST LEFT JOIN T_SCHLM_ZUWEISUNG_ZYLINDER ON  T_SCHLM_ZUWEISUNG_TUER_SONST.ZYLINDER_NR = T_SCHLM_ZUWEISUNG_ZYLINDER.ZYLINDER_NR and "
                query = query + " T_SCHLM_ZUWEISUNG_TUER_SONST.ANLAGEN_ID = T_SCHLM_ZUWEISUNG_ZYLINDER.anlagen_id left join t_schlm_schluessel on t_schlm_schluessel.schluessel_nr = t_schlm_zuweisung_zylinder.schluessel_nr and t_schlm_schluessel.anlagen_id = T_SCHLM_ZUWEISUNG_ZYLINDER.anlagen_id "
                query = query + " LEFT JOIN T_SCHLM_ZYLINDER ON T_SCHLM_ZUWEISUNG_TUER_SONST.ZYLINDER_NR = T_SCHLM_ZYLINDER.ZYLINDER_NR AND T_SCHLM_ZUWEISUNG_TUER_SONST.ANLAGEN_ID = T_SCHLM_ZYLINDER.anlagen_id "
                query = query & "left join(select RKV_id,substring(attributes,charindex('ZU_RAUM_INNEN:',attributes)+14 , charindex('\n', attributes , charindex('ZU_RAUM_INNEN:',attributes)+14) - (charindex('ZU_RAUM_INNEN:',attributes) + 14)) as INNEN,substring(attributes,"
                query = query & "charindex('ZU_RAUM_AUSSEN:',attributes)+15 , charindex('\n', attributes , charindex('ZU_RAUM_AUSSEN:',attributes)+15) - (charindex('ZU_RAUM_AUSSEN:',attributes) + 15)) as AUSSEN from T_ITEMS_AREA where (GEWERK_ID = 47 or gewerk_id = 46) and rkv_id is not null and end_date is null) AS TUER on TUER.RKV_ID=T_SCHLM_ZUWEISUNG_TUER_SONST.TUER_ID"
                query = query & " left join QRR_RAUM as RAUM_INNEN on TUER.INNEN = RAUM_INNEN.RKV_ID "
                query = query & " left join QRR_RAUM as RAUM_AUSSEN on TUER.AUSSEN = RAUM_AUSSEN.RKV_ID "
                ' The not-null filter drops doors whose cylinder has no key assignment, so only
                ' locking pairs remain, ordered by key number and then door.
                query = query + " where (T_SCHLM_ZUWEISUNG_TUER_SONST.anlagen_id =" + m_AktuelleSAId + " ) and t_schlm_zuweisung_zylinder.schluessel_nr is not null " +
                    " order by t_schlm_zuweisung_zylinder.schluessel_nr, t_schlm_zuweisung_tuer_sonst.tuer_id"


                Dim dt As DataTable = m_DataSource.RunQuery(query)
                Dim rptDS As New ReportDataSource("SMDSKeySperrtWo_DataTable1", dt)
                repView.LocalReport.DataSources.Add(rptDS)

                repView.LocalReport.ReportEmbeddedResource = cmbReports.SelectedValue

            ElseIf cmbReports.SelectedValue = "GarlaRen.WerWelchenKey.rdlc" Then

                ' Gives one row per distinct key and holder pair. A holder missing from
                ' t_fms_person yields a null ident and gets the fixed placeholder text instead.
                Dim query As String =
                    "select distinct sp.schluessel_nr, ss.schl_name as schluessel_bez, sp.personal_id as 'PNR'," & vbCrLf &
                    "case when rtrim(t_fms_person.ident) is null " &
                    "then 'Person ist nicht mehr in der IPA-Datenbank!' " &
                    "else rtrim(t_fms_person.ident) " &
                    "end  as ident," & vbCrLf &
                    "t_fms_person.VNAM,t_fms_person.FNAM" & vbCrLf &
                    "from t_schlm_zuweisung_personal as sp " & vbCrLf &
                    "left join t_fms_person on sp.personal_id = t_fms_person.pnr " & vbCrLf &
                    "left join t_schlm_schluessel as ss on sp.anlagen_id=ss.anlagen_id and sp.schluessel_nr=ss.schluessel_nr " & vbCrLf &
                    "where sp.anlagen_id = @anlid " &
                        "and (t_fms_person.dvernr = 0 or t_fms_person.dvernr = 1 or t_fms_person.dvernr is null)" & vbCrLf &
                    "order by sp.schluessel_nr, ss.schl_name , sp.personal_id"
                'Besonderheit bei der PNR: DVERNR 0 1 10 20
                'Erklärung:
                'Ist die erste Ziffer = 0, so handelt es sich nach den alten Kenntnissen
                'um eine Werksangehörige Person, wobei die weiteren Ziffern die Personal-
                'nummer angeben. Wenn die erste Ziffer = 1,
                'dann ist es ein Externer aus einem dem Werk angehörenden Teil(en). Bei der
                'Ziffer 2 handelt es sich um Gastpersonen, die ausschließlich iPADs oder 
                'Notebooks benötigen(rein optional).
                query = query.Replace("@anlid", m_AktuelleSAId)
                ' @anlid was replaced textually just before this call, not passed as a parameter,
                ' so RunQuery receives plain SQL.
                Dim dt As DataTable = m_DataSource.RunQuery(query)
                Dim rptDS As New ReportDataSource("SMDSWerWelchenKey_DataTable1", dt)
                repView.LocalReport.DataSources.Add(rptDS)
                repView.LocalReport.ReportEmbeddedResource = cmbReports.SelectedValue
            ElseIf cmbReports.SelectedValue = "GarlaRen.WelchePersonHatWelchenSchlüssel.rdlc" Then
                ' Shows a key with sub-number as "number - sub-number": key 12 with sub-number 3
                ' becomes "12 - 3", while an empty or null sub-number keeps the plain number.
                ' There is no DISTINCT and rows are ordered by person name, so a person with
                ' several keys gets several rows.
                Dim query As String =
                    "select case when len(sp.SCHLUESSEL_UNTERNR) > 0 then sp.SCHLUESSEL_NR + ' - ' + sp.SCHLUESSEL_UNTERNR else sp.schluessel_nr end  as schluessel_nr, ss.schl_name as schluessel_bez, sp.personal_id as 'PNR'," & vbCrLf &
                    "case when rtrim(t_fms_person.ident) is null " &
                    "then 'Person ist nicht mehr in der IPA-Datenbank!' " & vbCrLf &
                    " else rtrim(t_fms_person.ident) " &
                    "end  as ident,t_fms_person.VNAM,t_fms_person.FNAM" & vbCrLf &
                    "from t_schlm_zuweisung_personal as sp" & vbCrLf &
                    "left join t_fms_person on sp.personal_id = t_fms_person.pnr " & vbCrLf &
                    " left join t_schlm_schluessel as ss on sp.anlagen_id=ss.anlagen_id and sp.schluessel_nr=ss.schluessel_nr" & vbCrLf &
                    "where sp.anlagen_id = @anlid And (t_fms_person.dvernr = 0 Or t_fms_person.dvernr = 1 Or t_fms_person.dvernr Is null)" & vbCrLf &
                    "order by t_fms_person.VNAM,t_fms_person.FNAM"
                query = query.Replace("@anlid", m_AktuelleSAId)
                Dim dt As DataTable = m_DataSource.RunQuery(query)
                ' Reuses the dataset name of the previous report, so this definition must declare
                ' that same dataset name.
                Dim rptDS As New ReportDataSource("SMDSWerWelchenKey_DataTable1", dt)
                repView.LocalReport.DataSources.Add(rptDS)
                repView.LocalReport.ReportEmbeddedResource = cmbReports.SelectedValue
            ElseIf cmbReports.SelectedValue = "GarlaRen.Zylinderuebersicht.rdlc" _
                OrElse cmbReports.SelectedValue = "GarlaRen.Zylinderuebersichtdetail.rdlc" Then
                ' The overview and the detail definition share this query and dataset name.
                Dim query As String = ""


                ' zylinderSort left-pads the number with tildes to nine characters, so "12"
                ' becomes "~~~~~~~12". freie_zylinder is the stock count minus the door
                ' assignments of that number: 5 cylinders with 3 doors gives 2. count_zugewiesen
                ' counts key assignments of the cylinder. The key joins add one row per assigned
                ' key, repeating these values on each row.
                query = query & "SELECT   a.zylinderfarbe, a.zylinderlaenge, a.ZYLINDER_NR,right('~~~~~~~~~'+ a.ZYLINDER_NR  ,9) as zylinderSort, a.ID, a.ZYLINDERSYSTEM, a.ZYLINDERART, a.ZYL_NAME, a.ZYL_ANZAHL, zyl_anzahl-" & vbCrLf &
                    "         (select count(t_schlm_zuweisung_tuer_sonst.zylinder_nr) as cnt from t_schlm_zuweisung_tuer_sonst where anlagen_id = @anlagenid   and a.zylinder_nr = t_schlm_zuweisung_tuer_sonst.zylinder_nr) as freie_zylinder," & vbCrLf &
                    "         (SELECT     COUNT(schluessel_NR) AS cnt_vergeben FROM          T_SCHLM_ZUWEISUNG_zylinder b  WHERE      (b.ZYLINDER_NR = a.ZYLINDER_NR) and anlagen_id = @anlagenid) AS count_zugewiesen" & vbCrLf &
                    ",zyl.SCHLUESSEL_NR,schl_name " & vbCrLf &
                    "from t_schlm_zylinder a " & vbCrLf &
                    "left join T_SCHLM_ZUWEISUNG_ZYLINDER zyl on zyl.ZYLINDER_NR = a.ZYLINDER_NR and a.ANLAGEN_ID = zyl.ANLAGEN_ID" & vbCrLf &
                    "left join T_SCHLM_SCHLUESSEL schl on schl.SCHLUESSEL_NR = zyl.SCHLUESSEL_NR "
                query = query & "where a.anlagen_id = @anlagenid order by zylinder_nr" & vbCrLf
                ' Replaces every @anlagenid, including those inside both subqueries.
                query = query.Replace("@anlagenid", m_AktuelleSAId)
                Dim dt As DataTable = m_DataSource.RunQuery(query)
                Dim rptDS As New ReportDataSource("zylinderuebersicht_zylinderuebersicht", dt)
                repView.LocalReport.DataSources.Add(rptDS)
                repView.LocalReport.ReportEmbeddedResource = cmbReports.SelectedValue
            ElseIf cmbReports.SelectedValue = "GarlaRen.Schluesseluebersicht.rdlc" _
                OrElse cmbReports.SelectedValue = "GarlaRen.Schluesseluebersichtdetail.rdlc" Then
                Dim query As String = ""

                ' scnt counts person assignments per key and system, so ver_key is how many
                ' holders the key has. The second join to the assignments adds one row per holder
                ' with its ident, repeating ver_key on each. A key without holders keeps one row
                ' with a null count and no holder.
                query = query & "select " & vbCrLf &
                    "t_schlm_schluessel.schluessel_nr, t_schlm_schluessel.id, t_schlm_schluessel.schl_name, t_schlm_schluessel.art," & vbCrLf &
                 "t_schlm_schluessel.schl_anzahl, t_schlm_schluessel.schl_verlust, t_schlm_schluessel.schl_defekt,zuw.PERSONAL_ID,ident," & vbCrLf &
                    "scnt.cnt_vergeben as ver_key from t_schlm_schluessel" & vbCrLf &
                    "left join " & vbCrLf &
                    "(select count(spers.schluessel_nr)  as cnt_vergeben,spers.schluessel_nr,spers.anlagen_id " & vbCrLf &
                    "from t_schlm_zuweisung_personal as spers" & vbCrLf &
                    "group by spers.schluessel_nr, spers.anlagen_id " & vbCrLf &
                    ") as scnt " & vbCrLf &
                    "on t_schlm_schluessel.schluessel_nr = scnt.schluessel_nr AND t_schlm_schluessel.anlagen_id=scnt.anlagen_id" & vbCrLf &
                    "left join T_SCHLM_ZUWEISUNG_PERSONAL zuw on t_schlm_schluessel.schluessel_nr = zuw.SCHLUESSEL_NR and t_schlm_schluessel.ANLAGEN_ID = zuw.ANLAGEN_ID" & vbCrLf &
                    "left join t_fms_person on zuw.PERSONAL_ID = T_FMS_Person.PNR" & vbCrLf &
                    "where t_schlm_schluessel.anlagen_id =@anlagenid order by schluessel_nr" & vbCrLf

                query = query.Replace("@anlagenid", m_AktuelleSAId)
                Dim dt As DataTable = m_DataSource.RunQuery(query)
                Dim rptDS As New ReportDataSource("Schluesseluebersicht_Schluesseluebersicht", dt)
                repView.LocalReport.DataSources.Add(rptDS)
                repView.LocalReport.ReportEmbeddedResource = cmbReports.SelectedValue
            End If
            Dim params As List(Of ReportParameter)
            params = New List(Of ReportParameter)()

            ' dr("name") comes from the lookup made before the branches, so every report shows the
            ' system name.
            params.Add(New ReportParameter("Schliessanlage", dr("name").ToString))

            params.Add(New ReportParameter("LogoLeft", "file://" &
                IO.Path.Combine(TORTERIO.PlugInLib.PlugInManager.ReportsPath, "Logos") & "\LogoLeft.png"))

            params.Add(New ReportParameter("LogoRight", "file://" &
                IO.Path.Combine(TORTERIO.PlugInLib.PlugInManager.ReportsPath, "Logos") & "\LogoRight.png"))

            ' SetParameters needs these parameter names to be declared in the loaded definition;
            ' RefreshReport then renders it with the bound data.
            repView.LocalReport.SetParameters(params)
            repView.RefreshReport()
        Catch ex As Exception
            ' Any failure in the query, binding or parameters ends here, with the exception
            ' message appended directly after the fixed text.
            MsgBox("Fehler beim Laden des Berichts!" + ex.Message, vbOKOnly + MsgBoxStyle.Critical)

        End Try
    End Sub

End Class
