' Shows, for one key in one locking system, three read-only lists: the doors, windows and
' furniture the key locks, the persons or companies holding it, and the cylinders it is assigned
' to. The constructor stores the system id and key number, looks up the property id, sets up the
' grid columns and then fills all three grids at once. LoadDaten builds its SQL by concatenating
' these stored values, so all three must be set before it runs. Right-clicking a door row selects
' it, and the context menu then publishes that row's door id through pTuerID and the SetTuerID
' event.
Imports TORTERIO
Imports TORTERIO.BLL.FMCommon
Public Class SMKeyAnzeige
    ''' <summary>
    ''' Locking system id from the caller. It is used as anlagen_id in every query, so all three
    ''' lists are limited to this system.
    ''' </summary>
    Private m_aktuelleSAId As String = ""
    Private m_aktuelleKeyNr As String = ""
    ''' <summary>
    ''' Shared by every query in LoadDaten. Its connection is closed in LoadDaten's Finally block.
    ''' </summary>
    Private m_datasource As XMLStructure.TORTERIODataSource
    ''' <summary>
    ''' Raised after pTuerID has been set, so handlers can read the selected door id from pTuerID.
    ''' </summary>
    Public Event SetTuerID(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Holds the tuer_id of the last door chosen via the context menu. It stays empty until that
    ''' menu is used.
    ''' </summary>
    Public pTuerID As String = ""
    ''' <summary>
    ''' Property id looked up from the system id. LoadDaten uses it as a prefix match on rkv_id, so
    ''' only elements whose id starts with it are joined.
    ''' </summary>
    Private m_LiegID As String = ""

    Public Sub New(ByVal Datasource As TORTERIO.XMLStructure.TORTERIODataSource, ByVal SelectedKeyNr As String, ByVal AktuelleSAId As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        m_datasource = Datasource ' Setzen der Datenbank 
        m_aktuelleSAId = AktuelleSAId
        m_aktuelleKeyNr = SelectedKeyNr
        ' Registering the grids before LoadDaten runs is needed because LoadDaten fills them
        ' through the same service provider.
        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgKeyTuer)
        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgPersKey)
        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgZylKey)
        ' With auto-generation off, only the columns added in LoadStrukturen appear. Extra query
        ' fields such as gewerk_id or tuernummer stay hidden in the bound table.
        dgKeyTuer.AutoGenerateColumns = False
        dgPersKey.AutoGenerateColumns = False
        dgZylKey.AutoGenerateColumns = False

        ' Must run before LoadDaten, because the door query embeds m_LiegID in its LIKE filters.
        m_LiegID = DBLayer.GetLiegIDBySAID(m_datasource, AktuelleSAId)

        LoadStrukturen()
        LoadDaten()
        CType(hlp, TORTERIO.BLL.TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))
    End Sub

    Public Sub onload_keyanzeigen(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Defines the visible columns of the three grids and binds each one to a query field by name.
    ''' If a query field is renamed, the matching name here must change too.
    ''' </summary>
    Private Sub LoadStrukturen()
        Try
            ' DataTable & DataSource 
            AddTextboxColumnToDG(dgKeyTuer, "colTuerID", "Tür ID", "Tuer_IDAnzeige", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            AddTextboxColumnToDG(dgKeyTuer, "colRaumI", "Raum Innen", "innen", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            AddTextboxColumnToDG(dgKeyTuer, "colRaumA", "Raum Außen", "aussen", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' SchAnzahl is the per-person count computed by the person query's GROUP BY.
            AddTextboxColumnToDG(dgPersKey, "colSchAnzahl", "Anzahl", "SchAnzahl", 10, 50, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            AddTextboxColumnToDG(dgPersKey, "colIdent", "Name", "ident", 10, 180, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            AddTextboxColumnToDG(dgPersKey, "colpnr", "PNR", "PNR", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            AddTextboxColumnToDG(dgZylKey, "colZylNr", "Zylindernr.", "zylinder_nr", 10, 180, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            AddTextboxColumnToDG(dgZylKey, "colZylName", "Zylindername", "zyl_name", 10, 180, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        Catch ex As Exception
            ' A failure here is logged and shown, but construction continues. LoadDaten would then
            ' fill grids that may have no columns.
            LogHandler.ShowError(GetType(SMKeyAnzeige), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs three queries in order and fills one grid from each. Any exception skips the remaining
    ''' grids, shows a message box, and the connection is still closed in Finally.
    ''' </summary>
    Private Sub LoadDaten()
        Try
            ' DataTable füllen   
            Dim tName As String = DBLayer.GetKeyNameByKeynr(m_datasource, m_aktuelleSAId, m_aktuelleKeyNr)
            ' The header shows the key number and the key name, for example "Schlüssel : 12  /
            ' Büro".
            lbKey.Text = "Schlüssel : " & m_aktuelleKeyNr & "  /  " & tName
            ' Nothing becomes an empty string, and each single quote is doubled so the value can
            ' sit inside a SQL string literal; for example O'B becomes O''B.
            Dim sqlKeyNr As String = If(m_aktuelleKeyNr, "").Replace("'", "''")
            Dim sqlSAId As String = If(m_aktuelleSAId, "").Replace("'", "''")
            Dim sqlLiegID As String = If(m_LiegID, "").Replace("'", "''")
            'DT füllen
            Dim dt As New DataTable
            ' Schlüssel sperrt  Tür 
            Dim sqlAnzeigeKeyTuer As String = ""

            ' The first batch statement collects all matching elements into the table variable
            ' @tueren. The first UNION branch covers doors and windows, which take innen and
            ' aussen from qrr_tuer or qrr_fenster and an empty zu_raum_id.
            sqlAnzeigeKeyTuer = "declare @tueren as table (tuer_id nvarchar(100), expr3 nvarchar(50), innen nvarchar(100), aussen nvarchar(100),gewerk_id nvarchar(100),zu_raum_id nvarchar(100))" & vbCrLf
            sqlAnzeigeKeyTuer += "insert into @tueren" & vbCrLf

            sqlAnzeigeKeyTuer += "select xx.*" & vbCrLf
            sqlAnzeigeKeyTuer += "from (" & vbCrLf
            sqlAnzeigeKeyTuer += "SELECT      " & vbCrLf
            sqlAnzeigeKeyTuer += "T_SCHLM_ZUWEISUNG_TUER_SONST.TUER_ID AS tuer_id, T_SCHLM_ZYLINDER.ZYLINDER_NR AS Expr3 , " & vbCrLf
            sqlAnzeigeKeyTuer += "Tuer.INNEN,Tuer.AUSSEN,area.GEWERK_ID,tuer.zu_raum_id as ZU_RAUM_ID" & vbCrLf
            sqlAnzeigeKeyTuer += "FROM T_SCHLM_ZUWEISUNG_TUER_SONST " & vbCrLf
            sqlAnzeigeKeyTuer += "LEFT JOIN T_SCHLM_ZUWEISUNG_ZYLINDER ON  " & vbCrLf
            sqlAnzeigeKeyTuer += "T_SCHLM_ZUWEISUNG_TUER_SONST.ZYLINDER_NR = T_SCHLM_ZUWEISUNG_ZYLINDER.ZYLINDER_NR and T_SCHLM_ZUWEISUNG_TUER_SONST.ANLAGEN_ID = T_SCHLM_ZUWEISUNG_ZYLINDER.anlagen_id" & vbCrLf
            sqlAnzeigeKeyTuer += "" & vbCrLf
            sqlAnzeigeKeyTuer += "LEFT JOIN T_SCHLM_ZYLINDER ON " & vbCrLf
            sqlAnzeigeKeyTuer += "T_SCHLM_ZUWEISUNG_TUER_SONST.ZYLINDER_NR = T_SCHLM_ZYLINDER.ZYLINDER_NR AND T_SCHLM_ZUWEISUNG_TUER_SONST.ANLAGEN_ID = T_SCHLM_ZYLINDER.anlagen_id " & vbCrLf
            sqlAnzeigeKeyTuer += "" & vbCrLf
            sqlAnzeigeKeyTuer += "left join(" & vbCrLf
            sqlAnzeigeKeyTuer += "select rkv_id,ZU_RAUM_AUSSEN as aussen, ZU_RAUM_INNEN as innen,'' as zu_raum_id from qrr_tuer where rkv_id like '" & sqlLiegID & "%'" & vbCrLf
            sqlAnzeigeKeyTuer += "union all select rkv_id,ZU_RAUM_AUSSEN as aussen, ZU_RAUM_INNEN as innen,'' from qrr_fenster where rkv_id like '" & sqlLiegID & "%'" & vbCrLf
            sqlAnzeigeKeyTuer += ")" & vbCrLf
            sqlAnzeigeKeyTuer += "AS TUER on TUER.RKV_ID=T_SCHLM_ZUWEISUNG_TUER_SONST.TUER_ID " & vbCrLf
            sqlAnzeigeKeyTuer += "left join T_ITEMS_AREA area on area.RKV_ID = TUER_ID and area.END_DATE is null" & vbCrLf
            ' Only door or window rows whose area gewerk is 46 or 47 are kept. The key must be
            ' assigned to the cylinder mounted on the element.
            sqlAnzeigeKeyTuer += "where T_SCHLM_ZUWEISUNG_ZYLINDER.schluessel_nr='" & sqlKeyNr & "' and T_SCHLM_ZUWEISUNG_TUER_SONST.anlagen_id='" & sqlSAId & "' and (GEWERK_ID = 46 or GEWERK_ID=47)" & vbCrLf 'Elemente Stall ZU_RAUM_ID
            sqlAnzeigeKeyTuer += "" & vbCrLf
            ' UNION, not UNION ALL, so a row produced by both branches appears only once.
            sqlAnzeigeKeyTuer += "union " & vbCrLf
            sqlAnzeigeKeyTuer += "SELECT      " & vbCrLf
            sqlAnzeigeKeyTuer += "T_SCHLM_ZUWEISUNG_TUER_SONST.TUER_ID AS tuer_id, T_SCHLM_ZYLINDER.ZYLINDER_NR AS Expr3 , " & vbCrLf
            ' Furniture rows get the constant gewerk 64, empty innen and aussen, and their room
            ' from QRR_MOEBEL.ZU_RAUM_ID. The inner join drops any assignment that has no matching
            ' furniture record under the property.
            sqlAnzeigeKeyTuer += "Tuer.INNEN,Tuer.AUSSEN,64,tuer.zu_raum_id as ZU_RAUM_ID" & vbCrLf
            sqlAnzeigeKeyTuer += "FROM T_SCHLM_ZUWEISUNG_TUER_SONST " & vbCrLf
            sqlAnzeigeKeyTuer += "LEFT JOIN T_SCHLM_ZUWEISUNG_ZYLINDER ON  " & vbCrLf
            sqlAnzeigeKeyTuer += "T_SCHLM_ZUWEISUNG_TUER_SONST.ZYLINDER_NR = T_SCHLM_ZUWEISUNG_ZYLINDER.ZYLINDER_NR and T_SCHLM_ZUWEISUNG_TUER_SONST.ANLAGEN_ID = T_SCHLM_ZUWEISUNG_ZYLINDER.anlagen_id" & vbCrLf
            sqlAnzeigeKeyTuer += "" & vbCrLf
            sqlAnzeigeKeyTuer += "LEFT JOIN T_SCHLM_ZYLINDER ON " & vbCrLf
            sqlAnzeigeKeyTuer += "T_SCHLM_ZUWEISUNG_TUER_SONST.ZYLINDER_NR = T_SCHLM_ZYLINDER.ZYLINDER_NR AND T_SCHLM_ZUWEISUNG_TUER_SONST.ANLAGEN_ID = T_SCHLM_ZYLINDER.anlagen_id " & vbCrLf
            sqlAnzeigeKeyTuer += "" & vbCrLf
            sqlAnzeigeKeyTuer += "inner join(  select rkv_id,'' as innen  ,'' as aussen,ZU_RAUM_ID  from QRR_MOEBEL where rkv_id like '" & sqlLiegID & "%'" & vbCrLf
            sqlAnzeigeKeyTuer += ")" & vbCrLf
            sqlAnzeigeKeyTuer += "AS TUER on TUER.RKV_ID=T_SCHLM_ZUWEISUNG_TUER_SONST.TUER_ID " & vbCrLf
            sqlAnzeigeKeyTuer += "left join QRR_MOEBEL mv on mv.RKV_ID = TUER_ID " & vbCrLf
            sqlAnzeigeKeyTuer += "" & vbCrLf
            sqlAnzeigeKeyTuer += "where T_SCHLM_ZUWEISUNG_ZYLINDER.schluessel_nr='" & sqlKeyNr & "' and T_SCHLM_ZUWEISUNG_TUER_SONST.anlagen_id='" & sqlSAId & "'" & vbCrLf
            sqlAnzeigeKeyTuer += "" & vbCrLf
            sqlAnzeigeKeyTuer += ") as xx" & vbCrLf

            ' The second statement caches only the rooms referenced as inside or outside in
            ' @tueren. The final SELECT can then join room book numbers and usages twice, once per
            ' side.
            sqlAnzeigeKeyTuer += "declare @qrr as table ( rkv_id nvarchar(50), raumbuchnummer nvarchar(100), tuersnr nvarchar(100), nutzung nvarchar(400) )" & vbCrLf
            sqlAnzeigeKeyTuer += "insert into @qrr" & vbCrLf
            sqlAnzeigeKeyTuer += "select RKV_ID,RAUMBUCHNUMMER,TUERSNR,NUTZUNG from QRR_RAUM" & vbCrLf
            sqlAnzeigeKeyTuer += "where RKV_ID in (select innen from @tueren union all select aussen from @tueren)" & vbCrLf
            sqlAnzeigeKeyTuer += "select tt.*," & vbCrLf
            sqlAnzeigeKeyTuer += "RAUM_INNEN.RAUMBUCHNUMMER as innenRBNR,RAUM_INNEN.TUERSNR as innenTRSNR," & vbCrLf
            sqlAnzeigeKeyTuer += "RAUM_AUSSEN.RAUMBUCHNUMMER as aussenRBNR,RAUM_AUSSEN.TUERSNR as aussenTRSNR,RAUM_AUSSEN.NUTZUNG as AussenNutzung," & vbCrLf
            sqlAnzeigeKeyTuer += "RAUM_INNEN.NUTZUNG as innenNutzung" & vbCrLf
            ' Tuer_IDAnzeige is returned empty so the loop below has a writable column to fill.
            sqlAnzeigeKeyTuer += ",QRR_TUER.TUERNUMMER,'' as Tuer_IDAnzeige" & vbCrLf
            sqlAnzeigeKeyTuer += "from @tueren as tt" & vbCrLf
            sqlAnzeigeKeyTuer += "left join @qrr as RAUM_INNEN on tt.INNEN = RAUM_INNEN.RKV_ID  " & vbCrLf
            sqlAnzeigeKeyTuer += "left join @qrr as RAUM_AUSSEN on tt.AUSSEN = RAUM_AUSSEN.RKV_ID " & vbCrLf
            sqlAnzeigeKeyTuer += "left join qrr_tuer on qrr_tuer.RKV_ID =tt.tuer_id" & vbCrLf
            sqlAnzeigeKeyTuer += "ORDER BY tuer_id" & vbCrLf

            dt = m_datasource.RunQuery(sqlAnzeigeKeyTuer)

            ' Each row is changed in memory before binding, so the grid shows the processed values
            ' rather than the raw query result.
            For Each dr As DataRow In dt.Rows
                ' The raw room ids are replaced by the helper's result for each side, and that
                ' result is what the Raum Innen and Raum Außen columns display.
                dr("innen") = DBLayer.FestlegenZURaumIDs(m_datasource, dr, "innen")
                dr("aussen") = DBLayer.FestlegenZURaumIDs(m_datasource, dr, "aussen")
                ' The door number is preferred for display; the rkv id is the fallback. For
                ' example, tuernummer "T.014" shows "T.014", while an empty tuernummer shows
                ' tuer_id.
                If (dr("tuernummer").ToString <> String.Empty) Then
                    dr("Tuer_IDAnzeige") = dr("tuernummer").ToString
                Else
                    dr("Tuer_IDANzeige") = dr("Tuer_ID")
                End If

                ' The gewerk id is checked as text against this comma-separated list. On a match,
                ' the inside room is overwritten with zu_raum_id after the helper has run.
                If "51,63,127,4001".Contains(dr("gewerk_id")) Then
                    dr("innen") = dr("zu_raum_id")
                End If
            Next

            'Tür Daten anzeigen
            TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgKeyTuer, dt)

            ' PersonenDaten zu Schlüssel anzeigen 
            Dim dtKeyPersZyl As New DataTable
            Dim sqlAnzeigeKeyPers As String = ""
            ' The inner query yields one row per assignment, with the person's name or else the
            ' company name, and the personal id or else the company id. Grouping by both counts
            ' how many assignments each holder has, for example three rows for the same pnr give
            ' SchAnzahl 3.
            sqlAnzeigeKeyPers += "select *, count(pnr) SchAnzahl from" & vbCrLf
            sqlAnzeigeKeyPers += "(" & vbCrLf
            sqlAnzeigeKeyPers += "select isnull(ident,firm.firma) as Ident,isnull(a.personal_id,a.firmenid) as pnr" & vbCrLf
            sqlAnzeigeKeyPers += "from t_schlm_zuweisung_personal a " & vbCrLf
            ' Only person records with dvernr 0, 1 or NULL join. Any other value leaves ident NULL
            ' for that assignment unless a company name fills it.
            sqlAnzeigeKeyPers += "left join t_fms_person b on a.personal_id = b.pnr and (b.dvernr = 0 or b.dvernr = 1 or b.dvernr is null )" & vbCrLf
            sqlAnzeigeKeyPers += "left join t_firmenverwaltung firm on firm.AutoId = a.firmenid" & vbCrLf
            sqlAnzeigeKeyPers += "where a.schluessel_nr='" & sqlKeyNr & "' and a.anlagen_id ='" & sqlSAId & "'" & vbCrLf
            sqlAnzeigeKeyPers += ") x" & vbCrLf
            sqlAnzeigeKeyPers += "group by ident,pnr" & vbCrLf
            sqlAnzeigeKeyPers += "order by ident" & vbCrLf

            dtKeyPersZyl = m_datasource.RunQuery(sqlAnzeigeKeyPers)

            ' falls Pers nicht mehr da --> "Person ist nicht mehr in der IPA-Datenbank"

            For Each dr As DataRow In dtKeyPersZyl.Rows
                ' A NULL ident is only left when neither a matching person nor a company was
                ' found, so the row is labelled with this text instead of being blank.
                If IsDBNull(dr("ident")) Then dr("ident") = "Person ist nicht mehr in der IPA-Datenbank!"
            Next

            ' Personeninfo anzeigen 
            TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgPersKey, dtKeyPersZyl)

            ' Zylinderzuweisungstabelle laden
            ' Zuordnung das Schlüssels zu Zylinder
            Dim sqlAnzeigeKeyZyl As String = ""
            ' DISTINCT collapses repeated assignments of the key to the same cylinder. The left
            ' join keeps a cylinder number even when no cylinder master row, and so no name,
            ' exists.
            sqlAnzeigeKeyZyl = "select distinct zuw.zylinder_nr ,ZYL_NAME" & vbCrLf
            sqlAnzeigeKeyZyl += "from t_schlm_zuweisung_zylinder zuw" & vbCrLf
            sqlAnzeigeKeyZyl += "left join T_SCHLM_ZYLINDER on zuw.ZYLINDER_NR = T_SCHLM_ZYLINDER.ZYLINDER_NR and zuw.ANLAGEN_ID = T_SCHLM_ZYLINDER.ANLAGEN_ID" & vbCrLf
            sqlAnzeigeKeyZyl += "where schluessel_nr='" & sqlKeyNr & "' and zuw.ANLAGEN_ID='" & sqlSAId & "'"
            dt = m_datasource.RunQuery(sqlAnzeigeKeyZyl)

            TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgZylKey, dt)

        Catch ex As Exception
            ' Unlike LoadStrukturen, errors here go only to a message box and are not passed to
            ' LogHandler.
            MsgBox("Fehler beim Laden der Liste." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally

            ' Runs on success and on failure, so each constructor call leaves the shared data
            ' source's connection closed.
            If (Not (m_datasource) Is Nothing) Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHelp.Click
        ' Opens the key-editing topic of the compiled help file through the plug-in manager.
        PlugInLib.PlugInManager.ShowHelp(Me, ("ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyEdit"))
    End Sub

    ''' <summary>
    ''' Minimizes this form, takes the first selected door row, stores its tuer_id in pTuerID and
    ''' only then raises SetTuerID. With no selected row, indexing fails and the error is logged.
    ''' </summary>
    Private Sub GeheZuTuerFensterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GeheZuTuerFensterToolStripMenuItem.Click
        Try
            Me.WindowState = FormWindowState.Minimized

            ' DataRow ermitteln
            Dim row As DataRowView = dgKeyTuer.SelectedRows(0).DataBoundItem
            ' The raw tuer_id is used, not the displayed door number.
            pTuerID = row.Item("tuer_id")
            RaiseEvent SetTuerID(Me, New System.EventArgs)

        Catch ex As Exception
            LogHandler.ShowError(GetType(SMKeyAnzeige), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fires on right-click before the context menu opens. Selecting the clicked row here makes the
    ''' menu action use the row under the cursor. Header cells have RowIndex -1 and are skipped.
    ''' </summary>
    Private Sub dgKeyTuer_CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgKeyTuer.CellContextMenuStripNeeded
        Try
            If e.RowIndex >= 0 Then
                dgKeyTuer.Rows(e.RowIndex).Selected = True
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMKeyAnzeige), "Fehler " & ex.Message, ex)
        End Try
    End Sub

End Class
