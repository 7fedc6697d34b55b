' Shows the keys of one locking system that still have free copies, lets the user tick keys and
' issue them to a person or, when the PNR is the literal "Firma", to a company. The constructor
' fills the system combo and picks the starting system, and Load builds the grid columns before
' querying the key rows. Ticking a checkbox adds or removes the bound row view in
' m_DicOFSelectedKeys under the key "system id-key id", so ticks survive a switch of system.
' CellClick fills each row's quantity and sub-key combos on demand. Speichern inserts one
' assignment per issued copy, writes history and reminders, queries the new assignments for a
' printed confirmation, then clears the selection and reloads.
Imports System.Data.Common
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.LogHandler
Imports TORTERIO.XMLStructure

Public Class FKeysToPerson
    Private m_ds As TORTERIODataSource
    Private m_dt As DataTable
    Private m_persname As String
    ''' <summary>
    ''' Personal number of the receiver, or the literal "Firma" to issue to m_FirmenID; when empty,
    ''' Speichern still inserts but writes no history.
    ''' </summary>
    Private m_PNR As String
    Private m_AnlagenID As Integer
    Private m_FirmenID As Integer
    Private m_secPol As DRARALIOSecurityPolicy
    Private m_ShowAlleAnlagen As Boolean = False

    ''' <summary>
    ''' Ticked keys, keyed "AnlagenID-keyautoid" (e.g. "7-123"). Each value is the bound row view,
    ''' so Speichern can still read minfreie and sub-key values from rows of an earlier query after
    ''' the system was switched.
    ''' </summary>
    Private m_DicOFSelectedKeys As New Dictionary(Of String, DataRowView)
    ''' <summary>
    ''' Maps m_PNR to a comma list of assignment ids created by this form, e.g. "41,42". It is never
    ''' cleared, so ids from earlier saves stay in the list and in later confirmation filters.
    ''' </summary>
    Private m_DicKeyForUser As New Dictionary(Of String, String)

    Public Sub New(ByVal ds As TORTERIODataSource, Persname As String, PNR As String, AnlagenID As Integer, ByVal SecPol As DRARALIOSecurityPolicy, ShowAlleAnlagen As Boolean, FirmenID As Integer)

        InitializeComponent()

        m_ds = ds
        m_persname = Persname
        m_PNR = PNR
        m_AnlagenID = AnlagenID
        m_secPol = SecPol
        m_ShowAlleAnlagen = ShowAlleAnlagen
        m_FirmenID = FirmenID

        ' Only the columns built in LoadStruktur appear; they bind to the query columns through
        ' their data property names.
        dgZuweisungen.AutoGenerateColumns = False
        lbPers.Text = m_persname

        LoadCMBSA()

        ' The handler is attached only after the combo is filled, so loading the combo does not
        ' reload the grid. The SelectedValue set in LoadBerechtigung comes after this, so it can
        ' run the handler and LoadDaten once from the constructor.
        AddHandler cbSA.SelectedIndexChanged, AddressOf cbSA_SelectedIndexChanged

        LoadBerechtigung()
    End Sub

    Private Sub FKeysToPerson_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadStruktur()
            LoadDaten()

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FKeysToPerson), "Fehler beim Laden " & ex.Message, ex)

        End Try
    End Sub

    Private Sub LoadCMBSA()
        Try
            cbSA = DBLayer.GetComboSA(m_ds, cbSA, "", m_secPol, "Schluessel", "", False)

        Catch ex As Exception
            LogHandler.ShowError(GetType(FKeysToPerson), "Fehler beim Laden der Schließanlagen " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both branches select the same system; only the combo's visibility differs, so without
    ''' ShowAlleAnlagen the user stays on the system passed in.
    ''' </summary>
    Private Sub LoadBerechtigung()
        Try
            If m_ShowAlleAnlagen Then
                cbSA.Visible = True
                cbSA.SelectedValue = m_AnlagenID
            Else
                cbSA.Visible = False
                cbSA.SelectedValue = m_AnlagenID
            End If


        Catch ex As Exception
            LogHandler.ShowError(GetType(FKeysToPerson), "Fehler beim Laden der Berechtigung " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadStruktur()
        Try
            ' Columns are looked up by these names later (colCHK, colFreie, colFreieCMB, colKeyNr,
            ' colKeyUnternrCmb, colKeyUnternr), so renaming one here means changing those lookups
            ' too.
            FMCommon.AddCheckboxColumnToDG(dgZuweisungen, "colCHK", "", "", 30, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colKeyNr", "Schlüsselnr.", "schluessel_nr", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colKeyName", "Schlüsselname", "schl_name", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colKeyAnzahl", "Anzahl", "schl_anzahl", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colKeyVergeben", "Vergeben", "cntvergeben", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colKeyVerlust", "Verlust", "schl_Verlust", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colKeyDefekt", "Defekt", "schl_Defekt", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            FMCommon.AddCmbBoxColumnToDG(dgZuweisungen, "colKeyUnternrCmb", "Unterschlüsselauswahl", "Unterschluesselauswahl", 150, Nothing, "uschluessel_nr", "uschluessel_nr", DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.NotSet)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colKeyUnternr", "Unterschlüssel", "unterschluessel", 10, 120, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colAutoid", "ID", "keyautoid", 10, 50, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            ' Starting source for the quantity combo holds only the value 1, which matches the
            ' query's constant minfreie of 1. CellClick later swaps in a per-cell source of 1 to
            ' the free count.
            Dim dt As New DataTable
            dt.Columns.Add("Anzahl")
            Dim zeile As DataRow
            zeile = dt.NewRow
            zeile("anzahl") = 1
            dt.Rows.Add(zeile)
            FMCommon.AddCmbBoxColumnToDG(dgZuweisungen, "colFreieCMB", "Anzahl zu vergebender Schlüssel", "minfreie", 80, dt, "Anzahl", "Anzahl", DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.NotSet)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colFreie", "Freie", "freie", 10, 40, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

        Catch ex As Exception
            LogHandler.ShowError(GetType(FKeysToPerson), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadDaten()
        Try
            Dim sSql As String
            sSql = ""
            sSql += "select schl.SCHLUESSEL_NR,schl.SCHL_NAME,schl.SCHL_ANZAHL,schl.ID as KeyAutoid,schl_verlust,schl_defekt " & vbNewLine
            sSql += ",(select COUNT(SCHLUESSEL_NR) from T_SCHLM_ZUWEISUNG_PERSONAL zuw where zuw.SCHLUESSEL_NR=schl.SCHLUESSEL_NR and zuw.ANLAGEN_ID = schl.ANLAGEN_ID) as cntVergeben" & vbNewLine
            ' minfreie is the default quantity of 1 for each row; the two empty sub-key columns
            ' give the grid cells a place to store typed or chosen sub-keys in the DataTable.
            sSql += ",schl_anzahl-isnull(SCHL_VERLUST,0)-isnull(SCHL_DEFEKT,0)-(select COUNT(SCHLUESSEL_NR)  from T_SCHLM_ZUWEISUNG_PERSONAL zuw where zuw.SCHLUESSEL_NR=schl.SCHLUESSEL_NR and zuw.ANLAGEN_ID = schl.ANLAGEN_ID) as freie,1 as minfreie" & vbNewLine
            sSql += ",'' as Unterschluessel,schl.anlagen_id, '' as Unterschluesselauswahl" & vbNewLine
            sSql += "from T_SCHLM_SCHLUESSEL schl where schl.ANLAGEN_ID=" & m_AnlagenID & vbNewLine

            sSql += "and (SCHL_ANZAHL-isnull(SCHL_VERLUST,0)-isnull(SCHL_DEFEKT,0)) > ((select COUNT(SCHLUESSEL_NR)  from T_SCHLM_ZUWEISUNG_PERSONAL zuw where zuw.SCHLUESSEL_NR=schl.SCHLUESSEL_NR and zuw.ANLAGEN_ID = schl.ANLAGEN_ID))" & vbNewLine

            sSql += " order by schl.schluessel_nr" & vbNewLine

            m_dt = m_ds.RunQuery(sSql)
            dgZuweisungen.DataSource = m_dt

            'Bei Alle anzeigen wieder Haken setzen
            If m_DicOFSelectedKeys.Count > 0 Then
                For Each zeile As DataGridViewRow In dgZuweisungen.Rows
                    Dim drv As DataRowView = CType(zeile.DataBoundItem, DataRowView)
                    If m_DicOFSelectedKeys.ContainsKey(m_AnlagenID & "-" & drv("keyautoid")) Then
                        zeile.Cells("colCHK").Value = True
                    End If
                Next
            End If


        Catch ex As Exception
            LogHandler.ShowError(GetType(FKeysToPerson), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgZuweisungen_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgZuweisungen.CellValueChanged
        ' Any cell edit, including ticks and combo picks, enables saving; a successful save
        ' disables it again.
        cmdSave.Enabled = True

    End Sub

    ''' <summary>
    ''' Runs in this order: optional reservation issue, inserts for every selected key and copy,
    ''' success message, confirmation query, optional confirmation dialog, then reset and reload.
    ''' One outer Try covers all of it, so an exception part way leaves earlier inserts in place and
    ''' only shows an error.
    ''' </summary>
    Private Sub Speichern()
        Try
            Dim sResList As String
            sResList = ""
            Dim anlagenliste As String
            anlagenliste = ""
            Dim sReservedIds As String = ""
            ' Reserved keys are collected before ReservierungAusgabe runs. This puts their key
            ' numbers, ids and system ids into the confirmation query's lists.
            If Me.chkAusReservierung.Checked Then
                Dim dt As DataTable
                dt = DBLayer.GetReservierteKeyFromPNR(m_ds, m_PNR)
                For Each zeile As DataRow In dt.Rows
                    sResList &= "'" & zeile("schluessel_nr").ToString.Replace("'", "''") & "',"
                    sReservedIds &= "," & zeile("id")
                    anlagenliste &= zeile("anlagen_id") & ","
                Next
                DBLayer.ReservierungAusgabe(m_ds, m_PNR, m_FirmenID)
            End If

            For Each zeile As DataRowView In m_DicOFSelectedKeys.Values

                ' Inserts one assignment row per requested copy; a minfreie of 3 gives three rows,
                ' three history entries and three ids in m_DicKeyForUser.
                For i = 1 To CInt(zeile("minfreie"))
                    Dim QBase As New InsertUpateManager(m_ds, "T_SCHLM_ZUWEISUNG_PERSONAL")
                    QBase.AddDataParameter("schluessel_nr", zeile("schluessel_nr"))
                    If m_PNR = "Firma" Then
                        QBase.AddDataParameter("firmenid", m_FirmenID)
                    Else
                        QBase.AddDataParameter("personal_id", m_PNR)
                    End If
                    QBase.AddDataParameter("datum", FMCommon.DateToString(Now))
                    QBase.AddDataParameter("anlagen_id", zeile("anlagen_id"))

                    ' A typed sub-key wins over one picked from the combo; when both are empty the
                    ' column is not set at all.
                    If zeile("unterschluessel").ToString <> String.Empty Then
                        QBase.AddDataParameter("schluessel_unternr", zeile("unterschluessel"))

                    ElseIf zeile("unterschluesselauswahl").ToString <> String.Empty Then
                        QBase.AddDataParameter("schluessel_unternr", zeile("unterschluesselauswahl"))
                    End If

                    ' Passes the CheckState enum, so unchecked, checked and indeterminate go in as
                    ' 0, 1 and 2.
                    QBase.AddDataParameter("reservierung", chkReservierung.CheckState)
                    QBase.PerformInsert()

                    ' The key number is added once per copy; repeats in the later IN list do not
                    ' change the result.
                    sResList &= "'" & zeile("schluessel_nr").ToString.Replace("'", "''") & "',"

                    'Zuweisungs_id zum user legen
                    Dim Autoid As Integer
                    ' The new assignment's id is read as the highest id in the table right after
                    ' the insert, and is then used for the user id list, the reminder and the
                    ' history rows.
                    Autoid = FMCommon.GetMaxAutoIDFromTable(m_ds, "T_SCHLM_ZUWEISUNG_PERSONAL", "id")

                    If m_DicKeyForUser.ContainsKey(m_PNR) Then
                        m_DicKeyForUser(m_PNR) &= "," & Autoid
                    Else
                        ' The Integer id becomes the dictionary's string value here; later copies
                        ' append ",id" to it.
                        m_DicKeyForUser.Add(m_PNR, Autoid)
                    End If

                    If dtpErinnerung.Checked Then
                        Dim erinnerung As Date
                        Dim stunden, minuten As String
                        erinnerung = dtpErinnerung.Value
                        ' Hour and minute are padded to two digits, e.g. 7 becomes "07", so the
                        ' string is yyyyMMdd, then HHmm, then "00" for the seconds.
                        stunden = Microsoft.VisualBasic.Right("00" & NudHour.Value, 2)
                        minuten = Microsoft.VisualBasic.Right("00" & NudMin.Value, 2)
                        Dim ErinnerungDateStr As String = erinnerung.ToString("yyyyMMdd") & stunden & minuten & "00"

                        If m_PNR = "Firma" Then
                            DBLayer.SavePMSchluesselausgabe(m_ds, zeile("anlagen_id"), zeile("schluessel_nr"), m_FirmenID, ErinnerungDateStr, Autoid)
                        Else
                            DBLayer.SavePMSchluesselausgabe(m_ds, zeile("anlagen_id"), zeile("schluessel_nr"), m_PNR, ErinnerungDateStr, Autoid)
                        End If
                    End If

                    ' Without a personal number no history is written, but the assignment and any
                    ' reminder are already saved.
                    If m_PNR.ToString = String.Empty Then
                        'Nichts machen
                    Else
                        If m_PNR = "Firma" Then
                            'Historie
                            DBLayer.InsertHistorie(m_FirmenID, DRARALIOSecurityProvider.CurrentUser.Name, m_ds, zeile("schluessel_nr"), zeile("anlagen_id"), "Übergabe", Now, chkBestaetigung.Checked, Autoid, "", "", "")
                            'Erweiterte Historie
                            DBLayer.InsertHistorieErweitert(m_ds, zeile("anlagen_ID"), "Schlüssel", "Ausgabe", "", zeile("schluessel_nr"), "", m_FirmenID)
                        Else
                            'Historie
                            DBLayer.InsertHistorie(m_PNR, DRARALIOSecurityProvider.CurrentUser.Name, m_ds, zeile("schluessel_nr"), zeile("anlagen_id"), "Übergabe", Now, chkBestaetigung.Checked, Autoid, "", "", "")
                            'Erweiterte Historie
                            DBLayer.InsertHistorieErweitert(m_ds, zeile("anlagen_ID"), "Schlüssel", "Ausgabe", "", zeile("schluessel_nr"), "", m_PNR)
                        End If

                        ' Only a typed sub-key is added to the extended history; a sub-key picked
                        ' from the combo is stored on the assignment only.
                        If Not IsDBNull(zeile("unterschluessel")) Then
                            If zeile("unterschluessel").ToString = String.Empty Then
                            Else
                                DBLayer.UpdateHistorieErweitertUnterschluessel(m_ds, zeile("anlagen_id"), Autoid, zeile("unterschluessel"))
                            End If
                        End If
                    End If
                Next
            Next

            ' Removes the trailing comma left by the "'nr'," pattern so the list fits into IN
            ' (...).
            sResList = sResList.TrimEnd(",")
            ' Reserved keys alone do not count as success: at least one ticked key is needed,
            ' otherwise the "no key selected" message appears, although any reservations were
            ' already issued above.
            If sResList <> String.Empty AndAlso m_DicOFSelectedKeys.Keys.Count > 0 Then

                MsgBox("Speichern erfolgreich", MsgBoxStyle.Information, "Schlüsselmanagement")

                Dim anlagenid As String
                anlagenid = ""
                For Each key As String In m_DicOFSelectedKeys.Keys
                    ' System ids come from the prefix of each selection key, e.g. "7-123" gives 7;
                    ' repeated ids are left in the list.
                    anlagenid = anlagenid & key.ToString.Split("-")(0) & ","
                Next
                'Ausgabe für detailliert:
                If anlagenliste.ToString = String.Empty Then
                Else
                    anlagenid &= anlagenliste
                End If

                anlagenid = anlagenid.TrimEnd(",")

                'Bestätigung der Ausgabe
                Dim sSql As String
                ' Reads back the receiver's assignments for the involved systems and key numbers.
                ' When this form has recorded ids, it is narrowed to those ids plus the reserved
                ' ones.
                sSql = "select * from T_SCHLM_ZUWEISUNG_PERSONAL " & vbNewLine

                If m_PNR = "Firma" Then
                    sSql &= "where firmenid='" & m_FirmenID & "'" & vbNewLine
                Else
                    sSql &= "where personal_id=@personalid" & vbNewLine
                End If

                sSql &= "And anlagen_id in (" & anlagenid & ")" & vbNewLine
                sSql &= " and schluessel_nr in (" & sResList & ") "

                If m_DicKeyForUser?.ContainsKey(m_PNR) Then
                    sSql &= " and id in (" & m_DicKeyForUser(m_PNR) & sReservedIds & ")"
                End If

                Dim dt As DataTable
                ' The personal id parameter is always passed, even though the company branch
                ' compares firmenid inside the text instead.
                dt = m_ds.RunQuery(sSql, {m_ds.GetNewParameter("@personalid", m_PNR)})

                'Bestätigung ausdrucken

                If chkBestaetigung.Checked Then
                    Try

                        Dim dicAusgabe As New Dictionary(Of String, String)

                        ' Every row goes under one dictionary key, "Firma-<id>" or the personal
                        ' number, with the row ids joined by commas. So the dictionary has at most
                        ' one entry and at most one confirmation dialog opens.
                        For Each zeile As DataRow In dt.Rows
                            If m_PNR = "Firma" Then
                                If dicAusgabe.ContainsKey("Firma-" & m_FirmenID) Then
                                    Dim ValueStr As String
                                    ValueStr = dicAusgabe("Firma-" & m_FirmenID)
                                    dicAusgabe.Remove("Firma-" & m_FirmenID)

                                    dicAusgabe.Add("Firma-" & m_FirmenID, ValueStr & "," & zeile("ID"))
                                Else
                                    dicAusgabe.Add("Firma-" & m_FirmenID, zeile("ID"))
                                End If
                            Else
                                If dicAusgabe.ContainsKey(m_PNR) Then

                                    Dim ValueStr As String
                                    ValueStr = dicAusgabe(m_PNR)
                                    dicAusgabe.Remove(m_PNR)

                                    dicAusgabe.Add(m_PNR, ValueStr & "," & zeile("ID"))

                                Else
                                    dicAusgabe.Add(m_PNR, zeile("ID"))
                                End If
                            End If

                        Next

                        If dicAusgabe.Count > 0 Then
                            For Each kvp As KeyValuePair(Of String, String) In dicAusgabe
                                ' Each dialog gets the receiver key, the system id list and the
                                ' whole id dictionary, and is shown modally through SmMain.
                                Dim frm As New BestaetigungPersonenAusgabe("Ausgabebestätigung", kvp.Key, m_ds, anlagenid, dicAusgabe)
                                SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement",
                                My.Resources.alsavex_24, frm, FormBorderStyle.FixedDialog).ShowDialog(Me)

                            Next
                        End If

                    Catch ex As Exception
                        ' A failure while printing is only logged, not shown, and the assignments
                        ' already saved stay in place.
                        LogHandler.LogError(GetType(SMPersAusdrucken), "Fehler beim Ausgeben", ex)
                    End Try
                End If
                ' Reloading refreshes the free counts. The selection dictionary is cleared first,
                ' so saved keys are not issued again.
                m_DicOFSelectedKeys.Clear()
                ' Reloading re-applies the query's free-count filter, so keys with no copies left
                ' disappear from the grid.
                Me.LoadDaten()
                cmdSave.Enabled = False
            Else
                MsgBox("Es wurde kein Schlüssel ausgewählt", MsgBoxStyle.Information)
            End If


        Catch ex As Exception
            LogHandler.ShowError(GetType(FKeysToPerson), "Fehler beim Speichern " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Speichern()
    End Sub

    Private Sub dgZuweisungen_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgZuweisungen.RowEnter

    End Sub

    Private Sub dgZuweisungen_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgZuweisungen.DataError
        ' Suppresses the grid's default error dialog, for example when a combo cell's value is not
        ' in its current data source.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Switching system reloads the grid for the new id; ticked keys of other systems stay selected
    ''' and are saved with their own system id.
    ''' </summary>
    Private Sub cbSA_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            m_AnlagenID = CInt(cbSA.SelectedValue)
            LoadDaten()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FKeysToPerson), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgZuweisungen_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgZuweisungen.CellContentClick
        Try
            ' CellContentClick fires when the checkbox itself is clicked, so each click toggles
            ' the row's membership once.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso dgZuweisungen.Columns(e.ColumnIndex).Name = "colCHK" Then
                Dim currentDrv As DataRowView
                currentDrv = CType(dgZuweisungen.Rows(e.RowIndex).DataBoundItem, DataRowView)
                Dim sel As Object
                sel = dgZuweisungen.Rows(e.RowIndex).Cells("colKeyUnternrCmb").Value
                ' Copies a picked sub-key into the row view before storing it, so Speichern reads
                ' it from the stored row as Unterschluesselauswahl.
                If Not String.IsNullOrWhiteSpace(sel) Then
                    currentDrv("Unterschluesselauswahl") = sel
                End If


                Dim sKey As String = m_AnlagenID & "-" & currentDrv("keyAutoid")

                ' A second click on a ticked box removes the key, keeping the dictionary in step
                ' with the visible tick.
                If Not m_DicOFSelectedKeys.ContainsKey(sKey) Then
                    m_DicOFSelectedKeys.Add(sKey, currentDrv)
                Else
                    m_DicOFSelectedKeys.Remove(sKey)
                End If
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(FKeysToPerson), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub dataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgZuweisungen.CellClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

            If dgZuweisungen.Columns(e.ColumnIndex).Name = "colFreieCMB" Then
                Dim freie As Integer
                ' Rebuilds this cell's list as 1 to freie; freie 3 gives the choices 1, 2 and 3,
                ' so no more copies than are free can be picked.
                freie = CInt(dgZuweisungen.Rows(e.RowIndex).Cells("colFreie").Value)
                Dim dt As New DataTable
                dt.Columns.Add("Anzahl")
                Dim zeile As DataRow
                For i = 1 To freie
                    zeile = dt.NewRow
                    zeile("Anzahl") = i
                    dt.Rows.Add(zeile)
                Next
                Dim newCMBcolumn As New DataGridViewComboBoxCell
                CType(dgZuweisungen.Rows(e.RowIndex).Cells("colFreieCMB"), DataGridViewComboBoxCell).DataSource = dt
                OpenComboEditor(e.ColumnIndex, e.RowIndex)
                Exit Sub
            End If

            If dgZuweisungen.Columns(e.ColumnIndex).Name = "colKeyUnternrCmb" OrElse dgZuweisungen.Columns(e.ColumnIndex).Name = "colKeyUnternr" Then
                Dim keynr As String
                keynr = dgZuweisungen.Rows(e.RowIndex).Cells("colKeyNr").Value
                ' Lists the sub-keys of this key number in this system that no assignment in the
                ' system uses yet. Left padding to ten characters sorts numerically as text, so
                ' "2" comes before "10".
                Dim sSql As String = "SELECT * FROM T_SCHLM_Schluessel_Unterschluessel ukey WHERE ukey.anlagen_id = @anlagenid AND ukey.schluessel_nr = @schluesselnr AND ukey.USchluessel_NR NOT IN (SELECT SCHLUESSEL_UNTERNR FROM T_SCHLM_ZUWEISUNG_PERSONAL zuw WHERE zuw.ANLAGEN_ID = @anlagenid AND SCHLUESSEL_UNTERNR IS NOT NULL) ORDER BY RIGHT('0000000000' + ukey.USchluessel_NR, 10)"
                Dim dt As DataTable
                dt = m_ds.RunQuery(sSql, {m_ds.GetNewParameter("@anlagenid", m_AnlagenID), m_ds.GetNewParameter("@schluesselnr", keynr)})
                If dt.Rows.Count > 0 Then
                    Dim newCMBcolumn As New DataGridViewComboBoxCell
                    CType(dgZuweisungen.Rows(e.RowIndex).Cells("colKeyUnternrCmb"), DataGridViewComboBoxCell).DataSource = dt
                    OpenComboEditor(e.ColumnIndex, e.RowIndex)
                    Exit Sub
                Else
                    ' When no free sub-key exists, the free-text sub-key cell is made editable so
                    ' a sub-key can be typed instead.
                    dgZuweisungen.Rows(e.RowIndex).Cells("colKeyUnternr").ReadOnly = False
                End If
            End If
            OpenComboEditor(e.ColumnIndex, e.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing for non-combo columns; for combo columns it moves the current cell, starts
    ''' editing and drops the list down, so one click opens the choices.
    ''' </summary>
    Private Sub OpenComboEditor(ByVal columnIndex As Integer, ByVal rowIndex As Integer)
        If TypeOf dgZuweisungen.Columns(columnIndex) Is DataGridViewComboBoxColumn Then
            dgZuweisungen.CurrentCell = CType(dgZuweisungen(columnIndex, rowIndex), DataGridViewComboBoxCell)
            Me.dgZuweisungen.BeginEdit(True)
            CType(dgZuweisungen.EditingControl, DataGridViewComboBoxEditingControl).DroppedDown = True
        End If
    End Sub

    Private Sub dtpErinnerung_ValueChanged(sender As Object, e As EventArgs) Handles dtpErinnerung.ValueChanged
        ' Hour and minute inputs are usable only while the reminder date is checked, matching the
        ' dtpErinnerung.Checked test in Speichern.
        NudHour.Enabled = dtpErinnerung.Checked
        NudMin.Enabled = dtpErinnerung.Checked
    End Sub
End Class
