' Lists the key assignments of a preselected set of persons and, optionally, companies, lets the
' user tick rows and edit sub-numbers and reminder dates, and opens print confirmations for the
' ticked entries. The constructor stores the data source and the ID lists, the Load handler adds
' two date columns, and LoadDaten builds a UNION query and binds the result, as m_dt, to
' dgPersonal. The issue, return, defect and loss handlers share one grouping loop that turns
' ticked rows into one dialog per person or company. Saving writes the modified rows of m_dt and
' then reloads the list. Option Strict Off lets grid cell values, typed as Object, be compared
' with True and "Firma" and joined into strings.
Option Strict Off

Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports System.Windows.Forms

Public Class SMPersAusdrucken


    ''' <summary>
    ''' Plant ID added unquoted to both WHERE clauses when chkAlleSA is unchecked, so it has to be
    ''' plain numeric text.
    ''' </summary>
    Private m_aktuelleSAId As String = ""
    ''' <summary>
    ''' Comma-separated person IDs pasted directly inside SQL IN (...), so each entry must already
    ''' be a quoted literal; LoadDaten replaces an empty value with a dummy literal.
    ''' </summary>
    Private m_pnrListe As String = ""
    ''' <summary>
    ''' Comma-separated company IDs for a second IN (...); when empty, the company half of the UNION
    ''' is left out entirely.
    ''' </summary>
    Private m_Firmenliste As String = ""
    Private m_datasource As TORTERIODataSource
    ''' <summary>
    ''' The table currently bound to the grid; cmdSave_Click reads its RowState values, and each
    ''' LoadDaten call replaces it.
    ''' </summary>
    Private m_dt As DataTable

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Datasource As TORTERIODataSource, ByVal pnrList As String, AktuelleSAId As String, Firmenliste As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_datasource = Datasource
        m_aktuelleSAId = AktuelleSAId
        m_pnrListe = pnrList
        m_Firmenliste = Firmenliste
        ' The grid shows only its defined columns; query fields such as anlagen_id get no column
        ' but stay reachable through each row's DataBoundItem.
        dgPersonal.AutoGenerateColumns = False


    End Sub


    ''' <summary>
    ''' Datenraster aufbauen und befüllen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub onload_perausdrucken(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The two date columns are added before LoadDaten binds the data; any failure here or
            ' in loading is swallowed without a message.
            SmMain.dgAddDatumColumn(dgPersonal, "colErinnDat", "Erinnerungsdatum", "ErinnerungsDT", 115, DataGridViewAutoSizeColumnsMode.None, False, True)
            SmMain.dgAddDatumColumn(dgPersonal, "colAusgabeDat", "Ausgabedatum", "AusgabeDatum", 100, DataGridViewAutoSizeColumnsMode.None, True, True)
            LoadDaten()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Daten laden
    '''     Mitarbeiter und Firmen die bereits ausgegeben sind, abfragen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadDaten()
        Try
            ' The dummy is stored back into m_pnrListe, so later reloads reuse it instead of the
            ' empty value.
            If m_pnrListe = String.Empty Then
                m_pnrListe = "'xxxyyyzzz'" 'Dummy PNR wird gebraucht für SQL In abfrage, wenn keine PNR in der Vorauswahl vorhanden ist
            End If
            ' Builds the display key number: key "A12" with sub-number "3" gives "A12 - 3", while
            ' an empty or NULL sub-number gives just "A12" because len(NULL) is not greater than
            ' zero.
            Dim strSql As String = "select case when len(zuw.SCHLUESSEL_UNTERNR) > 0 then zuw.SCHLUESSEL_NR + ' - ' + zuw.SCHLUESSEL_UNTERNR else zuw.schluessel_nr end  as schluessel_nr" & vbCrLf
            ' The person ID is converted to nvarchar so it matches the company ID text in the same
            ' column of the UNION; the literal 'Person' fills Unterscheidung, which the
            ' confirmation handlers test against "Firma".
            strSql &= " ,convert(nvarchar,personal_id) as pnr,rtrim(ident) as ident,zuw.id,schluessel_unternr,zuw.ANLAGEN_ID,anlage.NAME as schliessanlagenname,anlage.NR as sanr,'Person' as Unterscheidung" & vbCrLf
            ' The bare key number is selected separately because cmdSave_Click needs it for the
            ' duplicate check and for saving; style 104 renders the reminder as day.month.year
            ' text, and REPLACE turns hyphens in DATUM into dots.
            strSql &= ",zuw.schluessel_nr as Schluessel_nrOhneUnterschluessel, Convert(varchar(10),ErinnerungsDT,104) as ErinnerungsDT, REPLACE(zuw.DATUM,'-','.') as AusgabeDatum " & vbCrLf
            strSql &= " from t_schlm_zuweisung_personal zuw  " & vbCrLf
            strSql &= "inner join t_fms_person fms on  zuw.personal_id=fms.pnr" & vbCrLf
            strSql &= "left join T_SCHLM_ANLAGE anlage on anlage.id = zuw.ANLAGEN_ID" & vbCrLf
            ' Left join, so assignments without a matching reminder appointment are still listed
            ' with an empty reminder date.
            strSql &= "left join T_FM_TERMINE termin on zuw.ID = termin.ZuID  and termin.TerName = 'SchlüsselausgabeErinnerung' and termin.TerKategorie='SchlüsselausgabeErinnerung'" & vbCrLf
            strSql &= " where  zuw.personal_id=fms.pnr and zuw.personal_id in (" & m_pnrListe & ")" & vbCrLf

            ' With the checkbox off, only assignments of the preselected plant are listed.
            If chkAlleSA.Checked = False Then
                strSql &= " and  zuw.anlagen_id =" & Me.m_aktuelleSAId & vbCrLf
            End If

            ' This filter applies only to the person half; company rows get no such condition.
            strSql &= " and (fms.dvernr = 0 or fms.dvernr = 1 or fms.dvernr is null)" & vbCrLf

            ' UNION matches columns by position, so this SELECT must keep the same column order
            ' and count as the person part; it also drops rows that are identical in every column.
            If m_Firmenliste <> String.Empty Then
                strSql &= "union select case when len(zuw.SCHLUESSEL_UNTERNR) > 0 then zuw.SCHLUESSEL_NR + ' - ' + zuw.SCHLUESSEL_UNTERNR else zuw.schluessel_nr end  as schluessel_nr" & vbCrLf
                strSql &= " ,convert(nvarchar,firmenid) as pnr,firma.firma as ident,zuw.id,schluessel_unternr,zuw.ANLAGEN_ID,anlage.NAME as schliessanlagenname,anlage.NR as sanr,'Firma'" & vbCrLf
                strSql &= ",zuw.schluessel_nr as Schluessel_nrOhneUnterschluessel, Convert(varchar(10),ErinnerungsDT,104) as ErinnerungsDT, REPLACE(zuw.DATUM,'-','.') as AusgabeDatum" & vbCrLf
                strSql &= " from t_schlm_zuweisung_personal zuw  " & vbCrLf
                strSql &= "left join T_FIRMENVERWALTUNG firma on firma.AutoId = zuw.firmenid" & vbCrLf
                strSql &= "left join T_SCHLM_ANLAGE anlage on anlage.id = zuw.ANLAGEN_ID" & vbCrLf
                strSql &= "left join T_FM_TERMINE termin on zuw.ID = termin.ZuID  and termin.TerName = 'SchlüsselausgabeErinnerung' and termin.TerKategorie='SchlüsselausgabeErinnerung'" & vbCrLf
                ' Company rows are chosen by firmenid alone, with no join to the person table.
                strSql &= " where   zuw.firmenid in (" & m_Firmenliste & ")" & vbCrLf

                If chkAlleSA.Checked = False Then
                    strSql &= " and  zuw.anlagen_id =" & Me.m_aktuelleSAId & vbCrLf
                End If

            End If
            ' ORDER BY applies to the whole UNION: by plant name, then by the combined key number
            ' text.
            strSql &= "order by schliessanlagenname, schluessel_nr" & vbCrLf

            ' Replacing m_dt drops any edits not yet saved in the previous table.
            Dim dt As DataTable = m_datasource.RunQuery(strSql)

            m_dt = dt

            dgPersonal.DataSource = m_dt

        Catch ex As Exception
            ' On failure the grid keeps whatever table it had before.
            MsgBox("Fehler beim Laden der Liste", MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Bestätigung (Ausgabe) zum Ausdruck erstellen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdAusgabe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAusgabe.Click
        ' Collects ticked rows, groups them by holder and opens one issue confirmation dialog per
        ' holder, one after another.
        Try

            ' Maps a person ID, or "Firma-" plus a company ID, to a comma-separated list of row
            ' IDs. For example, ticked rows 10 and 12 of person 4711 and row 20 of company 5 give
            ' {"4711": "10,12", "Firma-5": "20"}. The prefix keeps company 5 apart from a person
            ' numbered 5.
            Dim Keys As New Dictionary(Of String, String)
            Dim Sanr As String = ""
            Dim SA_id_list As New List(Of String)

            For Each row As DataGridViewRow In dgPersonal.Rows()

                If row.Cells("colCkKey").Value = True Then
                    If row.Cells("colunterscheidung").Value = "Firma" Then

                        ' An existing entry is extended by removing it and adding it again with ",
                        ' new ID" appended.
                        If Keys.ContainsKey("Firma-" & row.Cells("colPNR").Value) Then
                            Dim value As String = Keys.Item("Firma-" & row.Cells("colPNR").Value)
                            Keys.Remove("Firma-" & row.Cells("colPNR").Value)
                            Keys.Add("Firma-" & row.Cells("colpnr").Value, value & "," & row.Cells("colAutoID").Value)
                        Else
                            Keys.Add("Firma-" & row.Cells("colpnr").Value, row.Cells("colAutoID").Value)
                        End If
                    Else

                        If Keys.ContainsKey(row.Cells("colPNR").Value) Then
                            Dim value As String = Keys.Item(row.Cells("colPNR").Value)
                            Keys.Remove(row.Cells("colPNR").Value)
                            Keys.Add(row.Cells("colpnr").Value, value & "," & row.Cells("colAutoID").Value)
                        Else
                            Keys.Add(row.Cells("colpnr").Value, row.Cells("colAutoID").Value)
                        End If
                    End If

                End If

                ' Runs for every grid row, ticked or not, so Sanr lists every plant currently
                ' shown, not only those of the ticked rows.
                Dim dataView As DataRowView = DirectCast(row.DataBoundItem, DataRowView)
                If Not SA_id_list.Contains(dataView("anlagen_id")) Then
                    SA_id_list.Add(dataView("anlagen_id"))
                End If

            Next

            ' Plant IDs 3 and 7 become "3,7," here and "3,7" after the trailing comma is trimmed.
            For Each id As String In SA_id_list
                Sanr &= id & ","
            Next

            Sanr = Sanr.TrimEnd(",")

            ' Nothing ticked means no dialog opens and nothing is reported.
            If Keys.Count > 0 Then
                For Each pnr As KeyValuePair(Of String, String) In Keys
                    ' Each dialog receives its own key plus the whole Keys dictionary and the
                    ' plant list; the title text is the only argument that differs between the
                    ' four confirmation handlers.
                    Dim ausSchrBestaetigung As New BestaetigungPersonenAusgabe("Ausgabebestätigung", pnr.Key, m_datasource, Sanr, Keys)
                    Dim dialogAusgabe = SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.Resources.alsavex_24, ausSchrBestaetigung, System.Windows.Forms.FormBorderStyle.FixedDialog)
                    ' ShowDialog is modal, so the next holder's dialog opens only after the
                    ' current one is closed.
                    dialogAusgabe.ShowDialog(Me)
                Next
            End If
        Catch ex As Exception
            ' Errors are only logged; the user sees no message.
            TORTERIO.LogHandler.LogError(GetType(SMPersAusdrucken), "Fehler beim Ausgeben", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Bestätigung (Rückgabe) zum Ausdruck erstellen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdRueckgabe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRueckgabe.Click
        ' Same grouping and dialog sequence as cmdAusgabe_Click; only the confirmation text passed
        ' on differs.
        Try

            Dim Keys As New Dictionary(Of String, String)
            Dim Sanr As String = ""
            Dim SA_id_list As New List(Of String)

            For Each row As DataGridViewRow In dgPersonal.Rows()

                If row.Cells("colCkKey").Value = True Then

                    If row.Cells("colunterscheidung").Value = "Firma" Then

                        If Keys.ContainsKey("Firma-" & row.Cells("colPNR").Value) Then
                            Dim value As String = Keys.Item("Firma-" & row.Cells("colPNR").Value)
                            Keys.Remove("Firma-" & row.Cells("colPNR").Value)
                            Keys.Add("Firma-" & row.Cells("colpnr").Value, value & "," & row.Cells("colAutoID").Value)
                        Else
                            Keys.Add("Firma-" & row.Cells("colpnr").Value, row.Cells("colAutoID").Value)
                        End If
                    Else

                        If Keys.ContainsKey(row.Cells("colPNR").Value) Then

                            Dim value As String = Keys.Item(row.Cells("colPNR").Value)
                            Keys.Remove(row.Cells("colPNR").Value)
                            Keys.Add(row.Cells("colpnr").Value, value & "," & row.Cells("colAutoID").Value)
                        Else
                            Keys.Add(row.Cells("colpnr").Value, row.Cells("colAutoID").Value)
                        End If
                    End If
                End If

                Dim dataView As DataRowView = DirectCast(row.DataBoundItem, DataRowView)
                If Not SA_id_list.Contains(dataView("anlagen_id")) Then
                    SA_id_list.Add(dataView("anlagen_id"))
                End If
            Next

            For Each id As String In SA_id_list
                Sanr &= id & ","
            Next

            Sanr = Sanr.TrimEnd(",")

            If Keys.Count > 0 Then
                For Each pnr As KeyValuePair(Of String, String) In Keys
                    ' Passes the return confirmation text; Keys and Sanr are built exactly as for
                    ' issue.
                    Dim ausSchrBestaetigung As New BestaetigungPersonenAusgabe("Rückgabebestätigung", pnr.Key, m_datasource, Sanr, Keys)
                    Dim dialogAusgabe = SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.Resources.alsavex_24, ausSchrBestaetigung, System.Windows.Forms.FormBorderStyle.FixedDialog)
                    dialogAusgabe.ShowDialog(Me)
                Next

            End If
        Catch ex As Exception
            ' Logged only, with no message to the user.
            TORTERIO.LogHandler.LogError(GetType(SMPersAusdrucken), "Fehler bei der Rückgabe", ex)
        End Try


    End Sub

    ''' <summary>
    ''' Bestätigung (Rückgabe/Defekt) zum Ausdruck erstellen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdDefekt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefekt.Click
        ' Same grouping and dialog sequence as cmdAusgabe_Click, for returns of defective keys.
        Try

            Dim Keys As New Dictionary(Of String, String)
            Dim Sanr As String = ""
            Dim SA_id_list As New List(Of String)

            For Each row As DataGridViewRow In dgPersonal.Rows()

                If row.Cells("colCkKey").Value = True Then
                    If row.Cells("colunterscheidung").Value = "Firma" Then

                        If Keys.ContainsKey("Firma-" & row.Cells("colPNR").Value) Then
                            Dim value As String = Keys.Item("Firma-" & row.Cells("colPNR").Value)
                            Keys.Remove("Firma-" & row.Cells("colPNR").Value)
                            Keys.Add("Firma-" & row.Cells("colpnr").Value, value & "," & row.Cells("colAutoID").Value)
                        Else
                            Keys.Add("Firma-" & row.Cells("colpnr").Value, row.Cells("colAutoID").Value)
                        End If
                    Else

                        If Keys.ContainsKey(row.Cells("colPNR").Value) Then

                            Dim value As String = Keys.Item(row.Cells("colPNR").Value)
                            Keys.Remove(row.Cells("colPNR").Value)
                            Keys.Add(row.Cells("colpnr").Value, value & "," & row.Cells("colAutoID").Value)
                        Else
                            Keys.Add(row.Cells("colpnr").Value, row.Cells("colAutoID").Value)
                        End If
                    End If
                End If


                Dim dataView As DataRowView = DirectCast(row.DataBoundItem, DataRowView)
                If Not SA_id_list.Contains(dataView("anlagen_id")) Then
                    SA_id_list.Add(dataView("anlagen_id"))
                End If

            Next

            For Each id As String In SA_id_list
                Sanr &= id & ","
            Next

            Sanr = Sanr.TrimEnd(",")

            If Keys.Count > 0 Then
                For Each pnr As KeyValuePair(Of String, String) In Keys

                    ' The defect variant differs from the plain return only in this text.
                    Dim ausSchrBestaetigung As New BestaetigungPersonenAusgabe("Rückgabebestätigung(Defekt)", pnr.Key, m_datasource, Sanr, Keys)
                    Dim dialogAusgabe = SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.Resources.alsavex_24, ausSchrBestaetigung, System.Windows.Forms.FormBorderStyle.FixedDialog)
                    dialogAusgabe.ShowDialog(Me)

                Next
            End If

        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(SMPersAusdrucken), "Fehler bei der Rückgabe(Defekt)", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Bestätigung (Verlust) zum Ausdruck erstellen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdVerlust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerlust.Click
        ' Same grouping and dialog sequence as cmdAusgabe_Click, for lost keys.
        Try
            Dim Keys As New Dictionary(Of String, String)
            Dim Sanr As String = ""
            Dim SA_id_list As New List(Of String)

            For Each row As DataGridViewRow In dgPersonal.Rows()

                If row.Cells("colCkKey").Value = True Then


                    If row.Cells("colunterscheidung").Value = "Firma" Then

                        If Keys.ContainsKey("Firma-" & row.Cells("colPNR").Value) Then
                            Dim value As String = Keys.Item("Firma-" & row.Cells("colPNR").Value)
                            Keys.Remove("Firma-" & row.Cells("colPNR").Value)
                            Keys.Add("Firma-" & row.Cells("colpnr").Value, value & "," & row.Cells("colAutoID").Value)
                        Else
                            Keys.Add("Firma-" & row.Cells("colpnr").Value, row.Cells("colAutoID").Value)
                        End If
                    Else

                        If Keys.ContainsKey(row.Cells("colPNR").Value) Then

                            Dim value As String = Keys.Item(row.Cells("colPNR").Value)
                            Keys.Remove(row.Cells("colPNR").Value)
                            Keys.Add(row.Cells("colpnr").Value, value & "," & row.Cells("colAutoID").Value)
                        Else
                            Keys.Add(row.Cells("colpnr").Value, row.Cells("colAutoID").Value)
                        End If
                    End If
                End If

                Dim dataView As DataRowView = DirectCast(row.DataBoundItem, DataRowView)
                If Not SA_id_list.Contains(dataView("anlagen_id")) Then
                    SA_id_list.Add(dataView("anlagen_id"))
                End If

            Next

            For Each id As String In SA_id_list
                Sanr &= id & ","
            Next

            Sanr = Sanr.TrimEnd(",")

            If Keys.Count > 0 Then
                For Each pnr As KeyValuePair(Of String, String) In Keys
                    ' Passes the loss confirmation text to the dialog.
                    Dim ausSchrBestaetigung As New BestaetigungPersonenAusgabe("Verlustbestätigung", pnr.Key, m_datasource, Sanr, Keys)
                    Dim dialogAusgabe = SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.Resources.alsavex_24, ausSchrBestaetigung, System.Windows.Forms.FormBorderStyle.FixedDialog)
                    dialogAusgabe.ShowDialog(Me)
                Next
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(SMPersAusdrucken), "Fehler bei Verlust", ex)
        End Try
    End Sub


    ''' <summary>
    ''' im Grid selektierte PNRs in Stringlist hinzufügen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SelectedPNRs() As String
        ' Builds a quoted, comma-separated list from ticked rows; persons 4711 and 4712 give
        ' "'4711','4712'", and no ticked rows give an empty string.
        Dim tmpPnrList As String = ""
        For Each row As DataGridViewRow In Me.dgPersonal.Rows()
            Dim pnr = CStr(row.Cells(colPNR.Name).Value)

            ' Duplicates are detected by searching the accumulated text rather than comparing list
            ' entries.
            If row.Cells(colCkKey.Name).Value = True AndAlso Not tmpPnrList.Contains(pnr) Then
                tmpPnrList &= "'" & pnr & "',"
            End If
        Next
        Return tmpPnrList.TrimEnd(",")
    End Function

    ''' <summary>
    ''' im Grid selektierte Schlüssel in Stringlist hinzufügen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SelectedKeys() As String
        ' Same pattern as SelectedPNRs, taking the key number column instead.
        Dim tmpPnrList As String = ""
        For Each row As DataGridViewRow In Me.dgPersonal.Rows()
            Dim key = CStr(row.Cells(colKeyNr.Name).Value)

            If row.Cells(colCkKey.Name).Value = True AndAlso Not tmpPnrList.Contains(key) Then
                tmpPnrList &= "'" & key & "',"
            End If
        Next
        Return tmpPnrList.TrimEnd(",")
    End Function

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Alle PNRs selektieren
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAlle.Click
        ' Setting the tick cells raises CellValueChanged, but that handler ignores this column, so
        ' Save is not enabled.
        For Each row As DataGridViewRow In Me.dgPersonal.Rows
            row.Cells("colCkKey").Value = True
        Next

    End Sub

    ''' <summary>
    ''' KeinePNRs selektieren
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdKeine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeine.Click
        For Each row As DataGridViewRow In Me.dgPersonal.Rows
            row.Cells("colCkKey").Value = False
        Next

    End Sub

    ''' <summary>
    ''' Freigabe für Speichern setzen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgPersonal_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgPersonal.CellValueChanged
        Try
            ' Only sub-number and reminder-date edits enable Save; ticking rows does not.
            If Me.dgPersonal.Columns(e.ColumnIndex).Name = "colUkey" Or Me.dgPersonal.Columns(e.ColumnIndex).Name = "colErinnDat" Then
                cmdSave.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Speichern der Daten
    '''     - Unterschlüsselnummer
    '''     - Erinnerungsdatum
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Processes each modified row of m_dt: it checks and writes the sub-number, saves the
        ' reminder date, and finally reloads the list.
        Try
            Dim strSql As String = ""
            Dim changes As Boolean = False
            Dim checkDublikateNotifi As Boolean = False

            ' -----------------------------------------------------
            ' Kontrolle auf Dublikate der Unterschlüsselnr
            '   - deshalb keine Dataset.Update nutzung
            '   - selektion in Schleife
            ' -----------------------------------------------------
            For Each row As DataRow In Me.m_dt.Rows
                ' Only rows changed since loading or since the last AcceptChanges are written.
                If row.RowState = DataRowState.Modified Then
                    ' Unterschlüsselnummer
                    If Trim(row.Item("schluessel_unternr").ToString()) <> String.Empty Then
                        ' A duplicate means the same plant, the same bare key number and the same
                        ' sub-number; the bare number is needed because schluessel_nr in m_dt
                        ' holds the combined display text.
                        Dim selectDublikateSQL As String = "select * from t_schlm_zuweisung_personal where anlagen_id = " & row.Item("anlagen_id")
                        selectDublikateSQL = selectDublikateSQL & " and schluessel_nr = '" & row.Item("schluessel_nrOhneUnterschluessel").ToString().Replace("'", "''") & "' and schluessel_unternr='" & row.Item("schluessel_unternr").ToString().Replace("'", "''") & "'"

                        Dim dt As DataTable = m_datasource.RunQuery(selectDublikateSQL)

                        ' No stored row has this combination, so the new sub-number is written for
                        ' this row's ID.
                        If dt.Rows.Count = 0 Then
                            strSql = "update t_schlm_zuweisung_personal set schluessel_unternr='" & row.Item("schluessel_unternr").ToString().Replace("'", "''") & "' where id=" & row.Item("id")

                            m_datasource.ExcecuteNonQuery(strSql)
                            changes = True
                        Else

                            Dim nurEigeneZeile As Boolean = True
                            For Each dtRow As DataRow In dt.Rows
                                ' The row's own id is skipped. If the only hit is the row itself,
                                ' nothing is written and no duplicate message appears, because that
                                ' sub-number is already stored for this id.
                                If row.Item("ID").ToString <> dtRow("ID").ToString Then
                                    nurEigeneZeile = False
                                    MsgBox("Die Unteschlüsselnummer (" & row.Item("schluessel_unternr") & ") ist bereits vergeben." & vbNewLine & " Konnte nicht gespeichert werden (Schlüssel:" & row.Item("schluessel_nrOhneUnterschluessel") & ")", MsgBoxStyle.Information)
                                    Exit For
                                End If
                            Next
                            If nurEigeneZeile Then
                                changes = True
                            End If

                        End If

                    Else
                        ' A blank or whitespace-only sub-number is cleared without any duplicate
                        ' check.
                        strSql = "update t_schlm_zuweisung_personal set schluessel_unternr='' where id=" & row.Item("id")

                        m_datasource.ExcecuteNonQuery(strSql)
                        changes = True
                    End If

                    ' Erinnerungsdatum
                    Dim erinnDat As String = ""

                    ' The reminder becomes eight digits yyyyMMdd plus six zeros for midnight,
                    ' fourteen characters in all; CDate parses the text using the current culture.
                    If Not IsDBNull(row.Item("ErinnerungsDT")) Then
                        erinnDat = CDate(row.Item("ErinnerungsDT").ToString).ToString("yyyyMMdd") & "000000"
                    Else
                        ' A missing reminder is passed on as Nothing.
                        erinnDat = Nothing
                    End If

                    Dim schlNr As String = row.Item("schluessel_nr").ToString

                    ' The bare key number without the sub-number is used, for example "A12
                    ' - 3" gives "A12".
                    schlNr = row.Item("Schluessel_nrOhneUnterschluessel").ToString
                    schlNr = schlNr.TrimEnd()

                    ' Runs for every modified row, even when its sub-number was rejected as a
                    ' duplicate; for company rows the PNR column holds the company ID.
                    DBLayer.SavePMSchluesselausgabe(m_datasource, CInt(row.Item("ANLAGEN_ID")), schlNr, CStr(row.Item("PNR")), erinnDat, CInt(row.Item("id")))

                    ' Set for each modified row that reached this point.
                    checkDublikateNotifi = True
                End If
            Next

            ' The success message, AcceptChanges and disabling Save only happen when at least one
            ' sub-number update ran or was already stored for its row. If every edited row hit an
            ' existing duplicate, the dates are still written but Save stays enabled.
            If changes Then
                If checkDublikateNotifi Then
                    ' AcceptChanges resets every RowState to Unchanged, so the same rows are not
                    ' written again.
                    Me.m_dt.AcceptChanges()
                    MsgBox("Änderungen wurden erfolgreich gespeichert ", MsgBoxStyle.Information)

                    cmdSave.Enabled = False
                End If

            End If

            ' Always reloads, so the grid shows the stored state afterwards, including after a
            ' duplicate was rejected.
            LoadDaten()
        Catch ex As Exception
            LogHandler.LogError(GetType(SMPersAusdrucken), "Fehler beim Speichern", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Liste neu laden mit allen oder nur 
    ''' der in der Vorauswahl selektierten Schließanlage
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkAlleSA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlleSA.CheckedChanged
        ' Plant name and number columns are useful only when rows from several plants are listed.
        If chkAlleSA.Checked Then
            Me.dgPersonal.Columns("colSA").Visible = True
            Me.dgPersonal.Columns("colSAnr").Visible = True
        Else
            Me.dgPersonal.Columns("colSA").Visible = False
            Me.dgPersonal.Columns("colSAnr").Visible = False
        End If
        ' Reloads with or without the plant filter, depending on the new checkbox state.
        LoadDaten()
    End Sub

    Private Sub TsmiAlleUebernehmen_Click(sender As Object, e As EventArgs) Handles tsmiAlleUebernehmen.Click
        ' Without a selected row there is no date to copy.
        If dgPersonal.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        ' Takes the reminder cell of the first entry in SelectedRows.
        Dim erinnerungsDt = dgPersonal.SelectedRows(0).Cells("colErinnDat").Value

        ' Writes the value into every row of m_dt, which marks every row as Modified, so the next
        ' save processes all of them, including the sub-number checks.
        For Each dtRow As DataRow In m_dt.Rows
            dtRow("ErinnerungsDT") = erinnerungsDt
        Next
        ' Save is enabled explicitly because writing to the DataTable here does not go through the
        ' CellValueChanged check.
        cmdSave.Enabled = True
    End Sub
End Class
