' Shows, for one cylinder number within one locking system, three grids: the doors, windows and
' furniture the cylinder is assigned to, the keys assigned to it, and the people linked to it. The
' constructor stores the data source, system id and cylinder number, adds the grid columns, and
' then runs the queries that fill the grids. The connection is closed once loading ends. A context
' menu entry publishes the selected row's door id through pTuerID and the SetTuerID event.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
Imports TORTERIO.PlugInLib
Imports System.Data
Imports TORTERIO.RKVView

Public Class SMZylAnzeige
    ''' <summary>
    ''' Kept as a string and converted with CInt wherever a query needs it, so a non-numeric value
    ''' makes LoadDaten end in its error handler.
    ''' </summary>
    Private m_aktuelleSAId As String = ""
    Private m_aktuelleZylNr As String = ""
    Private m_datasource As TORTERIO.XMLStructure.TORTERIODataSource
    Public Event SetTuerID(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Set just before SetTuerID is raised, so handlers of that event can read the chosen door id
    ''' from the sender.
    ''' </summary>
    Public pTuerID As String = ""


    Public Sub New(ByVal Datasource As TORTERIODataSource, ByVal SelectedZylNr As String, ByVal AktuelleSAId As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        m_datasource = Datasource
        m_aktuelleSAId = AktuelleSAId
        m_aktuelleZylNr = SelectedZylNr

        ' Automatic columns are off, so only the columns added in LoadStrukturen appear, and those
        ' are bound by name to columns of the query results.
        dgTuerZyl.AutoGenerateColumns = False
        dgKeyZyl.AutoGenerateColumns = False
        dgPersZyl.AutoGenerateColumns = False

        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgTuerZyl)
        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgKeyZyl)
        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgPersZyl)
        ' Columns must exist before LoadDaten fills the grids, which is why the two calls come in
        ' this order.
        LoadStrukturen()
        LoadDaten()
        CType(hlp, TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))
    End Sub

    Public Sub onload_zylanzeigen(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub LoadStrukturen()
        Try


            ' The field names given here have to match the result columns of LoadDaten.
            ' Tuer_IDAnzeige, for example, is selected as an empty placeholder and filled in row
            ' by row.
            FMCommon.AddTextboxColumnToDG(dgTuerZyl, "colTuerID", "Tür ID", "tuer_idAnzeige", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgTuerZyl, "colRaumI", "Raum Innen", "innen", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgTuerZyl, "colRaumA", "Raum Außen", "aussen", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            FMCommon.AddTextboxColumnToDG(dgKeyZyl, "colSchlNr", "Schlüsselnr.", "schluessel_nr", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgKeyZyl, "colSchlName", "Schlüsselname", "schl_name", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            FMCommon.AddTextboxColumnToDG(dgPersZyl, "colIDENT", "Person(en)", "IDENT", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)


        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylAnzeige), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub



    Private Sub LoadDaten()
        Try
            Try 'Datasource

                ' Produces a label such as "Zylinder: <number>  /  <name>", with the name looked
                ' up for this system and cylinder.
                lbZyl.Text = "Zylinder: " & m_aktuelleZylNr & "  /  " & DBLayer.GetZylNameByZylnr(m_datasource, CInt(m_aktuelleSAId), m_aktuelleZylNr)


                Dim dtTueren As New DataTable
                Dim sqlStr As String
                ' Takes the assignment rows for this system and cylinder and left-joins them to a
                ' union of doors (trade 47), windows (trade 46, no door number) and furniture.
                ' Furniture has no inner or outer room and carries the whole list '51,63,127,4001'
                ' as its trade. The result is then joined to the inner and outer room records.
                sqlStr = "select tuer_id, TUER.AUSSEN,RAUM_AUSSEN.RAUMBUCHNUMMER as AussenRBNR,RAUM_AUSSEN.TUERSNR as AussenTRSNR,TUER.INNEN,RAUM_INNEN.RAUMBUCHNUMMER as InnenRBNR," & vbNewLine
                sqlStr = sqlStr & "RAUM_INNEN.TUERSNR as InnenTRSNR,RAUM_AUSSEN.NUTZUNG as AussenNutzung,RAUM_INNEN.NUTZUNG as innenNutzung,tuer.tuernummer,'' as Tuer_IDAnzeige,TUER.GEWERK_ID,TUER.ZU_RAUM_ID " & vbNewLine
                sqlStr = sqlStr & " from t_schlm_zuweisung_tuer_sonst" & vbNewLine
                sqlStr = sqlStr & " left join(" & vbNewLine
                sqlStr = sqlStr & " select rkv_id,ZU_RAUM_INNEN as INNEN,ZU_RAUM_AUSSEN as AUSSEN,TUERNUMMER,'47' as GEWERK_ID,zu_raum_innen as zu_RAUM_ID from QRR_TUER" & vbNewLine
                sqlStr = sqlStr & "	union all " & vbNewLine
                sqlStr = sqlStr & " select rkv_id,ZU_RAUM_INNEN as INNEN,ZU_RAUM_AUSSEN as AUSSEN,'','46',zu_raum_innen as zu_RAUM_ID from qrr_fenster" & vbNewLine
                sqlStr = sqlStr & "union select rkv_id ,'','' ,'','51,63,127,4001',zu_raum_id from QRR_MOEBEL" & vbNewLine
                sqlStr = sqlStr & ") AS TUER on TUER.RKV_ID=t_schlm_zuweisung_tuer_sonst.TUER_ID " & vbNewLine
                sqlStr = sqlStr & "	left join QRR_RAUM as RAUM_INNEN on TUER.INNEN = RAUM_INNEN.RKV_ID  " & vbNewLine
                sqlStr = sqlStr & "	left join QRR_RAUM as RAUM_AUSSEN on TUER.AUSSEN = RAUM_AUSSEN.RKV_ID  " & vbNewLine
                ' Single quotes in the cylinder number are doubled so the value stays inside its
                ' string literal.
                sqlStr = sqlStr & " where anlagen_id=" & CInt(m_aktuelleSAId) & " and zylinder_nr='" & Replace(m_aktuelleZylNr, "'", "''") & "'"
                dtTueren = m_datasource.RunQuery(sqlStr)

                ' A row keeps its door number as the display id when it has one. Otherwise it
                ' shows the raw id, so a window with id 815 shows 815. A null trade means the join
                ' found no door, window or furniture item, so the row is labelled as no longer
                ' present. For furniture the trade string contains itself, so inner takes
                ' zu_raum_id.
                For Each HoldersRow As DataRow In dtTueren.Rows
                    HoldersRow("innen") = DBLayer.FestlegenZURaumIDs(m_datasource, HoldersRow, "innen")
                    HoldersRow("aussen") = DBLayer.FestlegenZURaumIDs(m_datasource, HoldersRow, "aussen")
                    If HoldersRow("tuernummer").ToString <> String.Empty Then
                        HoldersRow("Tuer_IDAnzeige") = HoldersRow("tuernummer").ToString
                    Else
                        HoldersRow("Tuer_IDANzeige") = HoldersRow("Tuer_ID")
                    End If
                    If Not IsDBNull(HoldersRow("gewerk_id")) Then
                        If "51,63,127,4001".ToString.Contains(CStr(HoldersRow("gewerk_id"))) Then
                            HoldersRow("innen") = HoldersRow("zu_raum_id")
                        End If
                    Else
                        HoldersRow("Tuer_IDANzeige") = "Tür nicht mehr vorhanden (" & HoldersRow("Tuer_id") & ")"
                    End If


                Next


                Call TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgTuerZyl, dtTueren)


                Dim KeyTab As New DataTable

                ' Joins key assignments to the key table on both key number and system id, so keys
                ' with the same number in other systems are excluded.
                Dim strKeySQL As String = "select a.schluessel_nr,b.schl_name from t_schlm_zuweisung_zylinder a, t_schlm_schluessel b where zylinder_nr='" & Replace(m_aktuelleZylNr, "'", "''") & "'"
                strKeySQL = strKeySQL & " and  a.schluessel_nr = b.schluessel_nr and a.anlagen_id = b.anlagen_id " _
                        & " and a.anlagen_id=" & CInt(m_aktuelleSAId)
                KeyTab = m_datasource.RunQuery(strKeySQL)


                Call TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgKeyZyl, KeyTab)

                Dim PersZylTab As DataTable
                PersZylTab = DBLayer.GetPeopleForCylinder(m_datasource, m_aktuelleZylNr, m_aktuelleSAId)
                Call TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgPersZyl, PersZylTab)
            Catch ex As Exception
                ' Any failure in the three loads is reported here. The outer handler is reached
                ' only by errors raised while closing the connection.
                MsgBox("Fehler beim Laden der Liste " & ex.Message.ToString, MsgBoxStyle.Critical)
            Finally
                ' Runs whether loading succeeded or not, so the connection is never left open by
                ' this form.
                If m_datasource IsNot Nothing Then
                    m_datasource.CloseConnection()
                End If
            End Try
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylAnzeige), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Only closes the form; the grids are read-only views, so nothing is written back.
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyZylEdit")
    End Sub


    Private Sub GeheZumTuerFensterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeheZumTuerFensterToolStripMenuItem.Click
        Try
            ' SelectedRows(0) throws when no row is selected. That is caught and logged, and the
            ' event is not raised.
            Dim aktuelleZeile As DataRowView = _
                        CType(dgTuerZyl.SelectedRows(0).DataBoundItem, DataRowView)
            pTuerID = CStr(aktuelleZeile.Item("tuer_id"))
            RaiseEvent SetTuerID(Me, New EventArgs)
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylAnzeige), "Fehler " & ex.Message, ex)
        End Try
    End Sub
End Class
