' Issues one key of a facility to one or more persons, recording each handover in the database,
' optionally with a reminder and sub-keys. The constructor stores the key id, facility id and
' number of free keys and preloads the latest reminder person. The Load handler then resolves the
' key number and caps the count. Both save buttons go through Ausgeben, which validates the
' selection, lets SaveAusgabe write assignment and history rows inside one transaction, closes the
' parent form and then opens a confirmation per person. The person pickers keep personnel numbers
' in their text boxes' Tag as a ';'-separated string, which is split again when saving.
Imports System.ComponentModel
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.TORTERIO_Library
Imports TORTERIO.TORTERIO_Theming
Imports TORTERIO.PlugInLib
Imports TORTERIO.WindowsAPI.User32
Imports TORTERIO.XMLStructure
Imports RKVView.BLL
Imports Secure
Public Class SMSchluesselPerson
    Private m_datasource As TORTERIODataSource
    ''' <summary>
    ''' Read-only, so it can only be set in the constructor, where it is fetched once by policy
    ''' name.
    ''' </summary>
    Private ReadOnly m_SecPolicyDoppelVergabePerson As DRARALIOSecurityPolicy
    Private m_SecPolicy As DRARALIOSecurityPolicy

    ''' <summary>
    ''' Key id passed in by the caller; it is combined with the facility id in the Load query to
    ''' find the key number.
    ''' </summary>
    Private m_AktuelleKAutoId As String
    Private m_AktuelleKNr As String
    ''' <summary>
    ''' Key number wrapped in single quotes, in the form handed to the confirmation view in
    ''' Ausgeben.
    ''' </summary>
    Private m_AktuelleKNr_fuer_Ausgabe As String
    Private m_AktuelleSAId As String

    ''' <summary>
    ''' Upper bound for the count field and for how many persons the pickers may return.
    ''' </summary>
    Private m_freieSchluessel As Integer

    ''' <summary>
    ''' Personnel number of the most recent reminder person for this facility, or empty; it prefills
    ''' the reminder field when the reminder date is checked.
    ''' </summary>
    Private m_LastSAidMemoryPerson As String

    Public Sub New(Datasource As TORTERIODataSource, SelectedKautoId As String, AktuelleSAId As String, freieSchluessel As Integer)
        InitializeComponent()

        m_SecPolicyDoppelVergabePerson = DRARALIOSecurityProvider.GetInheritedSecPolicy("SchluesselmanagementDoppelVergabePerson")

        m_datasource = Datasource : m_AktuelleKAutoId = SelectedKautoId
        m_AktuelleSAId = AktuelleSAId
        m_freieSchluessel = freieSchluessel

        cmdErinnerungsPerson.Enabled = False

        ' Must run after m_AktuelleSAId is assigned above, because its query filters on that
        ' facility id.
        LoadLastSelectedMemoryPerson()
    End Sub

    Sub SM_onload(sender As Object, e As EventArgs) Handles Me.Load
        Try

            'Hole Schlüsselnummer validiert von anlagenid und KAutoId
            Dim row As DataRow = m_datasource.RunQuery("select schluessel_nr,schl_name from t_schlm_schluessel where id='" & Replace(m_AktuelleKAutoId, "'", "''") & "' and anlagen_id=" & CInt(m_AktuelleSAId)).Rows(0)
            m_AktuelleKNr = row("schluessel_nr")
            m_AktuelleKNr_fuer_Ausgabe = "'" & row("schluessel_nr") & "'"
            Label3.Text = m_AktuelleKNr & " - " & row("schl_name")

            lbAusgegebenVon.Text = DRARALIOSecurityProvider.CurrentUser.Name
            lbPerson.Text = "Person(en) auswählen (max. " & m_freieSchluessel & ")"
            ' Limits how many copies can be issued to the number of free keys given to the
            ' constructor.
            tbAnzahl.Maximum = m_freieSchluessel
            tbAnzahl.Value = 1
            ' Starts the personnel-number list empty so SaveAusgabe can split it even before a
            ' person is picked.
            tbName.Tag = ""

            ' The sign-and-save button is only touched when the signing property is on; otherwise
            ' it keeps its designer visibility.
            If TORTERIO.PropertyService.Get(Of Boolean)("RKVView.Documents.Signing.EnableSigning", False) = True Then
                cmdSaveAndSigne.Visible = Me.Visible
            End If

        Catch ex As Exception
            cmdSave.Enabled = False
            cmdSaveAndSigne.Enabled = False
            LogHandler.ShowError(GetType(SMSchluesselPerson), "Fehler beim Laden der Liste" & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the current user's person record by personnel number and returns its first row, or
    ''' Nothing when no row matches or the query returns no table.
    ''' </summary>
    Public Function GetErinnPensionDatFromCurrentUser() As DataRow
        Dim query As String = "Select * from T_FMS_Person where pnr='" & Replace(PlugInManager.Instance.SecurityProvider.CurrentUser.PNR, "'", "''") & "'"

        Dim dt As DataTable = m_datasource.RunQuery(query)

        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            Return dt.Rows(0)
        Else
            Return Nothing
        End If
    End Function

    Public Sub LoadLastSelectedMemoryPerson()
        ' Ordering by ID descending makes row 0 the newest assignment for this facility that has a
        ' reminder person.
        Dim sSql = "select PNR_ErinnerungsPerson from t_SCHLM_ZUWEISUNG_PERSONAL where ANLAGEN_ID = '" & Replace(m_AktuelleSAId, "'", "''") & "'" &
                " and PNR_ErinnerungsPerson is not null order by ID desc"
        Dim scheduleDt = m_datasource.RunQuery(sSql)
        If scheduleDt.Rows.Count > 0 Then
            Dim schedule As DataRow = scheduleDt.Rows(0)
            m_LastSAidMemoryPerson = schedule("PNR_ErinnerungsPerson")
        Else
            m_LastSAidMemoryPerson = ""
        End If
    End Sub

    Private m_AusgabeAnPerson As Boolean = False
    Public Function SaveAusgabe(ByRef ListAutoidsKey As List(Of String)) As Boolean
        Try
            'Personalschlüssel
            Dim sSQL As String = ""
            'Attribut "Tag" enthält die Personalnummern, als Text getrennt mit ";"
            Dim PNrA As String() = tbName.Tag.ToString.Split(";")

            ' Both lists are replaced by the tuple from GetPersonenNachZuweisung before use.
            Dim listPNum As New List(Of String)
            Dim listPNumReturned As New List(Of String)
            Dim personAutoid As Integer = -1

            ' The loop below uses Item1 as the persons who already hold this key, and Item2 as the
            ' ones among them that are issued again without asking.
            Dim res = DBLayer.GetPersonenNachZuweisung(m_datasource, PNrA.ToList, m_AktuelleKNr, m_AktuelleSAId)
            listPNum = res.Item1
            listPNumReturned = res.Item2

            ' With the trailing ';' separator, two persons give three split elements (e.g.
            ' "P1;P2;"), so a count other than 1 is refused once more than one person is selected.
            If tbAnzahl.Value.ToString <> 1 AndAlso PNrA.Length > 2 Then
                MsgBox("Mehrfachschlüsselausgabe ist nur möglich wenn eine Person ausgewählt ist.", MsgBoxStyle.Information)
                Return False
            End If

            ' Starts only after the validation above, so the early Return leaves no open
            ' transaction.
            m_datasource.BeginTransaction()

            Dim listFromPNum As New List(Of String)

            ' Stops at Length - 2 so the empty element after the trailing ';' is skipped; "P1;P2;"
            ' splits into three elements and i runs 0 to 1.
            For i = 0 To PNrA.Length - 2
                ' Repeats the issue per copy; a count of 3 for one person inserts three assignment
                ' rows.
                For k = 1 To CInt(tbAnzahl.Value.ToString)
                    If Not PNrA(i).ToString = String.Empty Then
                        ' When the no-double-issue property is on, a person who already holds the
                        ' key gets no new row; only the existing assignment id is collected, and
                        ' the name is reported after commit.
                        If listPNum.Contains(PNrA(i)) AndAlso PropertyService.Get(Of Boolean)("RKVView.Schluesselmanagement.KeineDoppelteAusgabeVonEinemSchluessel", False) Then
                            listFromPNum.Add(PNrA(i))
                            personAutoid = DBLayer.GetAutoIDFromKeyByPerson(m_datasource, m_AktuelleKNr, PNrA(i), m_AktuelleSAId)
                            ListAutoidsKey.Add(personAutoid)
                        Else
                            If Not listPNumReturned.Contains(PNrA(i)) AndAlso listPNum.Contains(PNrA(i)) Then
                                Dim result As MsgBoxResult = MsgBox("An die Person (" & PNrA(i) & ") wurde der Schlüssel bereits ausgegeben!" & vbCrLf &
                                        "Wollen Sie den Schlüssel nochmals ausgeben?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question)

                                ' No keeps the existing assignment and skips this copy's insert,
                                ' because Continue For moves on to the next k. Yes records the
                                ' existing id and then inserts a new row as well.
                                If result = MsgBoxResult.No Then
                                    personAutoid = DBLayer.GetAutoIDFromKeyByPerson(m_datasource, m_AktuelleKNr, PNrA(i), m_AktuelleSAId)
                                    ListAutoidsKey.Add(personAutoid)
                                    Continue For
                                Else
                                    personAutoid = DBLayer.GetAutoIDFromKeyByPerson(m_datasource, m_AktuelleKNr, PNrA(i), m_AktuelleSAId)
                                    ListAutoidsKey.Add(personAutoid)
                                End If
                            End If

                            sSQL = "insert into t_schlm_zuweisung_personal(schluessel_nr,personal_id,datum,Meldung,Anlagen_id,reservierung,PNR_ErinnerungsPerson) values"

                            ' The issue date is written as text in day-month-year order, and the
                            ' reservation flag as the numeric check state of the box.
                            sSQL = sSQL & "('" & Replace(m_AktuelleKNr, "'", "''") & "','" & Replace(PNrA(i), "'", "''") & "','" & Format(Now, "dd-MM-yyyy") & "',''," & CInt(m_AktuelleSAId) & "," &
                                CInt(chkReservierung.CheckState)

                            ' The reminder person is stored only when a reminder date is checked
                            ' and a person is set; otherwise the column gets NULL.
                            If dtpErinnerung.Checked AndAlso tbErinnerungsPerson.Tag <> String.Empty Then
                                sSQL &= ",'" & Replace(CStr(tbErinnerungsPerson.Tag), "'", "''") & "')"
                            Else
                                sSQL &= ",NULL)"
                            End If

                            m_datasource.ExcecuteNonQuery(sSQL)
                            ' The highest id in the table, read inside the same transaction, is
                            ' taken as the id of the row just inserted.
                            personAutoid = BLL.FMCommon.GetMaxAutoIDFromTable(m_datasource, "t_schlm_zuweisung_personal", "id")
                            m_AusgabeAnPerson = True

                            If dtpErinnerung.Checked = True Then

                                Dim dtm As DateTime = dtpErinnerung.Value

                                ' Pads to two digits, e.g. hour 7 gives "007" and then "07".
                                Dim hourStr As String = Strings.Right("00" & NudHour.Value, 2)
                                Dim minStr As String = Strings.Right("00" & NudMin.Value, 2)
                                ' Builds a 14-character yyyyMMddHHmmss string; seconds are always
                                ' "00".
                                Dim reminderDateString As String = dtm.ToString("yyyyMMdd") & hourStr & minStr & "00"

                                DBLayer.SavePMSchluesselausgabe(m_datasource, m_AktuelleSAId, m_AktuelleKNr, PNrA(i), reminderDateString, personAutoid)
                            End If

                            ListAutoidsKey.Add(personAutoid)

                            DBLayer.InsertHistorie(PNrA(i), lbAusgegebenVon.Text, m_datasource, m_AktuelleKNr, m_AktuelleSAId, "Übergabe", DateTimePicker1.Value, ckUebernahme.Checked, personAutoid, "", tbAnmerkung.Text.ToString, "Anmerkung bei Schlüsselausgabe")
                            DBLayer.InsertHistorieErweitert(m_datasource, m_AktuelleSAId, "Schlüssel", "Ausgabe", "", m_AktuelleKNr, "", PNrA(i))
                        End If
                    End If
                Next
            Next

            If chkUnterschluessel.Checked Then
                ' The sub-key dialog decides the outcome: OK commits every row written above, any
                ' other result rolls them all back.
                Dim unt As New GarlaRen.FUnterschluessel(m_datasource, m_AktuelleSAId, Nothing, m_AktuelleKNr, tbAnzahl.Value.ToString, tbName.Text, ListAutoidsKey)
                unt.StartPosition = FormStartPosition.CenterParent
                If unt.ShowDialog = DialogResult.OK Then
                    m_datasource.CommitTransaction()
                    MsgBox("Die Speicherung war erfolgreich", MsgBoxStyle.Information)
                    Return True
                Else
                    m_datasource.RollbackTransaction()
                    m_AusgabeAnPerson = False
                    MsgBox("Die Speicherung nicht erfolgreich" & Chr(13) & Chr(10) & "Es wurde kein Schlüssel ausgegeben", MsgBoxStyle.Information)
                    Return False
                End If
            ElseIf listFromPNum.Count > 0 Then
                m_datasource.CommitTransaction()
                MsgBox("Die folgenden Personen haben bereits einen Schlüssel zugewiesen bekommen." & vbNewLine &
                       "Eine erneute Zuweisung ist nicht möglich: " & vbNewLine &
                       String.Join(", ", listFromPNum), MsgBoxStyle.Information, "Doppelte Zuweisung")
            Else
                m_datasource.CommitTransaction()
                MsgBox("Speicherung erfolgreich", MsgBoxStyle.Information)
                Return True
            End If
        Catch ex As Exception
            ' Any exception undoes every insert of this call and clears the flag, so Ausgabe
            ' treats the call as a failure.
            m_datasource.RollbackTransaction()
            m_AusgabeAnPerson = False
            LogHandler.ShowError(GetType(SMSchluesselPerson), "Zuweisung war nicht erfolgreich" & vbNewLine & ex.Message, ex)
            Return False
        End Try
    End Function

    Private Sub cmdObjManInt_Click(sender As Object, e As EventArgs) Handles cmdObjManInt.Click
        Dim personselector As New TORTERIO.BLL.Persons.PersonSelector(tbName.Tag, m_freieSchluessel, m_datasource)
        If personselector.ShowSelector(Me) = DialogResult.OK Then
            tbName.Tag = personselector.PNRs
            tbName.Text = personselector.Names
        End If
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' The control lives inside a host form, so closing means closing that parent.
        Me.ParentForm.Close()
    End Sub

    Private Sub cmdAusgeben_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            Ausgeben(False)

        Catch ex As Exception
            LogHandler.LogError(GetType(SMSchluesselPerson), "Fehler beim Ausgeben", ex)
        End Try
    End Sub

    Private Sub cmdSaveAndSigne_Click(sender As Object, e As EventArgs) Handles cmdSaveAndSigne.Click
        Try
            Ausgeben(True)

        Catch ex As Exception
            LogHandler.LogError(GetType(SMSchluesselPerson), "Fehler beim Ausgeben", ex)
        End Try
    End Sub

    Private Sub Ausgeben(waitForSignature As Boolean)
        Dim ListAutoidsKey As List(Of String) = New List(Of String)
        ' A company text box is accepted as an alternative selection, and tbFirma may be Nothing.
        If tbName.Text = String.Empty AndAlso (tbFirma Is Nothing OrElse tbFirma.Text = String.Empty) Then
            MsgBox("Bitte wählen Sie eine Person oder eine Firma aus", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Or evaluates both sides. m_AusgabeAnPerson is set after any insert and cleared on rollback,
        ' so the form also closes when SaveAusgabe returns False after at least one committed insert.
        If SaveAusgabe(ListAutoidsKey) Or m_AusgabeAnPerson Then
            Me.ParentForm.DialogResult = DialogResult.OK
            Me.ParentForm.Close()

            ' The confirmations open after the parent form is closed, one dialog per selected
            ' person, each given the full list of collected assignment ids.
            If ckUebernahme.Checked = True Then
                Dim PNrA As String() = tbName.Tag.ToString.Split(";")

                For i = 0 To PNrA.Length - 2
                    Dim bestaetigungsview As New Bestaetigung("Ausgabebestätigung", PNrA(i), m_AktuelleKNr_fuer_Ausgabe, m_datasource, m_AktuelleSAId, DateTimePicker1.Value, Nothing, "", tbAnzahl.Value.ToString, ListAutoidsKey, False, ckShowZuweisungBericht.Checked)
                    ' Set only by the sign-and-save button, which passes True.
                    bestaetigungsview.WaitingForSignature = waitForSignature

                    SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, bestaetigungsview, FormBorderStyle.Sizable).ShowDialog(Me)
                Next
            End If
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        Call PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyEdit")
    End Sub

    Private Sub dtpErinnerung_ValueChanged(sender As Object, e As EventArgs) Handles dtpErinnerung.ValueChanged
        ' Hour and minute apply only to a checked reminder date, so they follow its checkbox.
        NudHour.Enabled = dtpErinnerung.Checked
        NudMin.Enabled = dtpErinnerung.Checked
    End Sub

    Private Sub CkUebernahme_CheckedChanged(sender As Object, e As EventArgs) Handles ckUebernahme.CheckedChanged
        ' The report option is always reset to unchecked and can only be chosen while a handover
        ' confirmation is requested.
        If ckUebernahme.CheckState = CheckState.Checked Then
            ckShowZuweisungBericht.Enabled = True
            ckShowZuweisungBericht.CheckState = CheckState.Unchecked
        Else
            ckShowZuweisungBericht.CheckState = CheckState.Unchecked
            ckShowZuweisungBericht.Enabled = False
        End If
    End Sub

    Private Sub CmdVerantwortlicher_Click(sender As Object, e As EventArgs) Handles cmdErinnerungsPerson.Click
        ' The picker starts from the current reminder person and is capped at the number of free
        ' keys.
        Dim personselector As New TORTERIO.BLL.Persons.PersonSelector(tbErinnerungsPerson.Tag, m_freieSchluessel, m_datasource)
        If personselector.ShowSelector(Me) = DialogResult.OK Then
            tbErinnerungsPerson.Tag = personselector.PNRs
            ' Also replaces the remembered reminder person, so unchecking and rechecking the date
            ' restores this choice.
            m_LastSAidMemoryPerson = personselector.PNRs
            tbErinnerungsPerson.Text = personselector.Names
        End If
    End Sub

    ''' <summary>
    ''' MouseUp reacts to toggling the date picker's checkbox: checking fills in the remembered
    ''' reminder person and enables its picker, unchecking clears both.
    ''' </summary>
    Private Sub DtpErinnerung_MouseUp(sender As Object, e As MouseEventArgs) Handles dtpErinnerung.MouseUp
        If dtpErinnerung.Checked Then

            cmdErinnerungsPerson.Enabled = True

            tbErinnerungsPerson.Tag = m_LastSAidMemoryPerson
            Dim names = BLL.FMCommon.GetIdentsFromPNRs(m_datasource, m_LastSAidMemoryPerson)
            tbErinnerungsPerson.Text = names
        Else
            cmdErinnerungsPerson.Enabled = False
            tbErinnerungsPerson.Tag = ""
            tbErinnerungsPerson.Text = ""
        End If
    End Sub
End Class
