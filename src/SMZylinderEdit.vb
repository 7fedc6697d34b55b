' Edits a single cylinder record of t_schlm_zylinder inside a hosting form, either creating a new
' one or changing an existing one, depending on the mode passed to the constructor. The
' constructor stores the data source, the ids and the mode, and applies the permissions. The Load
' handler then fills the Anlage, manufacturer and four lookup combo boxes; in edit mode it also
' copies the stored row into the controls and keeps that row in m_dr. Saving goes through
' SaveZylinder, which validates the inputs and then hands off to SaveNeueZylinder or
' SaveBestehendeZylinder. The edit path also writes per-field history entries that compare m_dr's
' original values with the controls. Lookup combos carry a "Bitte wählen" placeholder row, which
' is shown for an empty stored value and saved back as an empty string.
Imports DRARALIOSecure
Imports System.Data.Common
Imports Secure.Interface
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure

Public Class SMZylinderEdit
    ''' <summary>
    ''' Shared connection wrapper used by every query here; most loaders open and close it
    ''' themselves, so it is not held open between steps.
    ''' </summary>
    Private m_datasource As TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy

    ''' <summary>
    ''' Id of the cylinder row being edited. It drives the Load query, the WHERE clause of the
    ''' update and the self-match test in the duplicate check.
    ''' </summary>
    Private m_AktuelleZId As String
    ''' <summary>
    ''' Id of the t_schlm_anlage record. It preselects cbAnlage, supplies the manufacturer for the
    ''' mismatch prompt and scopes the renumbering updates and the history entries.
    ''' </summary>
    Private m_AktuelleSAId As String
    ''' <summary>
    ''' Neu or Bearbeiten; chooses between the insert and update paths and decides whether Load
    ''' reads an existing row.
    ''' </summary>
    Private m_Mode As ModeEnum

    ''' <summary>
    ''' Stored count converted to Integer; it is set only when Load runs in Bearbeiten mode.
    ''' </summary>
    Private m_BestehendeZAnzahl As Integer

    ''' <summary>
    ''' Filled in Load for both modes and compared in SaveZylinder against the chosen manufacturer.
    ''' </summary>
    Private m_SAHersteller As String 'Hersteller der Schließanlage
    ''' <summary>
    ''' Number as loaded, kept so that SaveBestehendeZylinder can tell whether the number changed
    ''' and which assignment rows to rewrite.
    ''' </summary>
    Private m_zylinder_nr_alt As String
    ''' <summary>
    ''' Row read in Load, only in Bearbeiten mode, otherwise Nothing. It is never edited here, so
    ''' its Original version still holds the loaded values when SpeichernZylinderHistorie compares
    ''' them.
    ''' </summary>
    Private m_dr As DataRow

    ''' <summary>
    ''' Only stores state here. The query work waits for the Load event, while permissions are
    ''' applied at once so that the controls are locked before the form is shown.
    ''' </summary>
    Public Sub New(Datasource As TORTERIODataSource, Mode As ModeEnum,
                   SelectedZautoId As String, AktuelleSAId As String)

        InitializeComponent()
        m_datasource = Datasource
        m_AktuelleZId = SelectedZautoId
        m_AktuelleSAId = AktuelleSAId
        m_Mode = Mode

        'permanente Berechtigungen
        Me.Berechtigungen()

        'HilfeProvider initialisieren anhand der Hilfedateinamen
        hlp.InitializeHelpNamespaceFromType(GetType(SmMain))
    End Sub

    ''' <summary>
    ''' Fills every combo first, so that the SelectedValue assignments below find matching rows. In
    ''' edit mode it then copies the cylinder row into the controls and, in both modes, reads the
    ''' Anlage manufacturer. Any exception shows a single generic message, and Finally closes the
    ''' connection.
    ''' </summary>
    Private Sub SMZylinder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Datasource kann nur im Load verwendet werden
            m_datasource.OpenConnection()
            ' Each loader below binds its own DataTable, and each lookup loader puts the
            ' placeholder row at index 0 before binding.
            LoadCBSA()
            LoadCBHersteller()
            LoadCBZylinderSystem()
            LoadCBZylinderArt()
            LoadCBZylinderFarbe()
            LoadCBZylinderLaenge()
            ' The Anlage is fixed to the one passed in, so cbAnlage.SelectedValue and
            ' m_AktuelleSAId point to the same record during saving.
            cbAnlage.Enabled = False
            If m_Mode = ModeEnum.Bearbeiten Then
                ' Reads the full cylinder row by id. Rows(0) assumes the id exists, and a missing
                ' row ends up in the Catch below.
                Dim dt As DataTable = m_datasource.RunQuery("select * from t_schlm_zylinder where id=@id",
                                                            New DbParameter() {m_datasource.GetNewParameter("@id", m_AktuelleZId)})
                m_dr = dt.Rows(0)
                tbZylinderName.Text = m_dr("zyl_name").ToString
                tbZylinderNr.Text = m_dr("zylinder_nr").ToString
                ' A NULL manufacturer leaves cbHersteller at whatever the data binding selected.
                If Not IsDBNull(m_dr("hersteller_id")) Then
                    cbHersteller.SelectedValue = m_dr("hersteller_id")
                End If

                ' An empty stored value maps to the placeholder row. For example, a stored ""
                ' shows "Bitte wählen", and saving maps it back to "", so the round trip keeps it
                ' empty.
                If m_dr("Zylinderlaenge").ToString = "" Then
                    cbZylinderLaenge.SelectedValue = "Bitte wählen"
                Else
                    cbZylinderLaenge.SelectedValue = m_dr("Zylinderlaenge").ToString
                End If

                ' Same placeholder mapping as the length combo, applied to the system lookup.
                If m_dr("zylindersystem").ToString = "" Then
                    cbZylinderSystem.SelectedValue = "Bitte wählen"
                Else
                    cbZylinderSystem.SelectedValue = m_dr("zylindersystem").ToString
                End If

                ' Same placeholder mapping, applied to the type lookup.
                If m_dr("zylinderart").ToString = "" Then
                    cbZylinderArt.SelectedValue = "Bitte wählen"
                Else
                    cbZylinderArt.SelectedValue = m_dr("zylinderart").ToString
                End If

                ' Same placeholder mapping, applied to the colour lookup, whose ValueMember is
                ' short_long.
                If m_dr("zylinderfarbe").ToString = "" Then
                    cbZylinderFarbe.SelectedValue = "Bitte wählen"
                Else
                    cbZylinderFarbe.SelectedValue = m_dr("zylinderfarbe").ToString
                End If

                tbZylinderAnzahl.Text = m_dr("zyl_anzahl").ToString
                ' Stored separately from the textbox, because the saving code compares the textbox
                ' against this value to detect renumbering.
                m_zylinder_nr_alt = m_dr("zylinder_nr").ToString
                ' CInt on the text form of zyl_anzahl; a non-numeric or NULL value raises an error
                ' that the Catch turns into the load error message.
                m_BestehendeZAnzahl = CInt(m_dr("zyl_anzahl").ToString)

                ' In edit mode the number textbox is locked, so the number shown is the one
                ' loaded.
                tbZylinderNr.Enabled = False

                tbAnmerkung.Text = m_dr("anmerkung").ToString
                tbStandort.Text = m_dr("Standort").ToString
                tbEinbauort.Text = m_dr("Einbauort").ToString
                tbZylinderDetails.Text = m_dr("DetailsZumZylinder").ToString
            End If


            ' Runs in both modes. Rows(0) expects the Anlage id to exist.
            Dim drSA As DataRow = m_datasource.RunQuery("select hersteller_id from t_schlm_anlage where id =@id",
                                                        New DbParameter() {m_datasource.GetNewParameter("@id", m_AktuelleSAId)}).Rows(0)
            ' Kept as text; SaveZylinder compares it with cbHersteller.SelectedValue.
            m_SAHersteller = drSA("hersteller_id").ToString

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Liste", MsgBoxStyle.Critical)
        Finally
            ' The connection is closed on both success and failure, so no open connection is left
            ' behind after Load.
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates in a fixed order: Anlage, number, name, count, quote characters, manufacturer. The
    ''' first failing check shows its own message and returns False. Only when all pass does it ask
    ''' about a manufacturer mismatch and dispatch by mode. It returns True only when the chosen
    ''' save method returns True. cmdEnd uses that result to decide whether to close.
    ''' </summary>
    Public Function SaveZylinder() As Boolean
        Try
            If cbAnlage.SelectedValue <> "-1" Then
                If tbZylinderNr.Text <> "" Then
                    If tbZylinderName.Text <> "" Then
                        ' The count must be numeric and above zero. For example, "0", "-2" or
                        ' "abc" stop here with a message.
                        If IsNumeric(tbZylinderAnzahl.Text) AndAlso tbZylinderAnzahl.Text > 0 Then
                            ' Apostrophes are refused in both number and name before any query
                            ' runs.
                            If Not tbZylinderNr.Text.Contains("'") Then
                                If Not tbZylinderName.Text.Contains("'") Then
                                    ' A missing manufacturer only shows the message and then falls
                                    ' through to the final Return False.
                                    If cbHersteller.SelectedValue IsNot Nothing Then

                                        ' Starts as "ja", so that matching manufacturers skip the
                                        ' prompt and go straight to saving.
                                        Dim returnWert As String = "ja"
                                        'Abfragen ob Hersteller unterschiedlich
                                        If m_SAHersteller <> cbHersteller.SelectedValue Then
                                            If MsgBox("Hersteller des Zylinders ist ein unterschiedlich zum Hersteller der Schließanlage!" & vbNewLine & " Wollen Sie trotzdem speichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                                                returnWert = "ja"

                                            Else
                                                returnWert = "nein"
                                            End If
                                        End If

                                        If returnWert = "ja" Then
                                            If m_Mode = ModeEnum.Neu Then

                                                Return SaveNeueZylinder()
                                            ElseIf m_Mode = ModeEnum.Bearbeiten Then

                                                ' Counts the door assignments that use this cylinder
                                                ' number in this Anlage; the entered count may not
                                                ' fall below it.
                                                Dim sql As String = "select count(zylinder_nr) as cnt_ver from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr=@zylinderNr and anlagen_id=@anlagenId"
                                                Dim drVerwendet As DataRow = m_datasource.RunQuery(sql,
                                                    New DbParameter() {m_datasource.GetNewParameter("@zylinderNr", tbZylinderNr.Text),
                                                                       m_datasource.GetNewParameter("@anlagenId", m_AktuelleSAId)}).Rows(0)
                                                ' For example, three assignments and an entered
                                                ' count of 2 give a message, and Exit Function
                                                ' returns the default False.
                                                If tbZylinderAnzahl.Text < drVerwendet("cnt_ver") Then
                                                    MsgBox("Anzahl kann nicht mehr verringert werden!", MsgBoxStyle.Exclamation)
                                                    Exit Function
                                                End If

                                                ' The update path itself also checks for duplicates
                                                ' and writes history.
                                                Return SaveBestehendeZylinder()
                                            End If
                                        End If

                                    Else
                                        MsgBox("Bitte wählen Sie einen Hersteller aus!", MsgBoxStyle.Exclamation)
                                    End If
                                Else
                                    MsgBox("Zylindername darf kein ' beinhalten", MsgBoxStyle.Critical)
                                    Return False
                                End If
                            Else
                                MsgBox("Zylindernummer darf kein ' beinhalten", MsgBoxStyle.Critical)
                                Return False
                            End If
                        Else
                            MsgBox("Bitte geben sie eine Anzahl an(numerisch und > 0)", MsgBoxStyle.Critical, "Fehlermeldung: Zylinder speichern!")
                            Return False
                        End If
                    Else
                        MsgBox("Bitte geben sie einen Zylinder-Name ein!", MsgBoxStyle.Critical, "Fehlermeldung: Zylinder speichern!")
                        Return False
                    End If
                Else
                    MsgBox("Bitte geben sie eine Zylinder-Nr. ein!", MsgBoxStyle.Critical, "Fehlermeldung: Zylinder speichern!")
                    Return False
                End If
            Else
                MsgBox("Bitte wählen Sie eine Anlage aus!", MsgBoxStyle.Critical, "Fehlermeldung: Zylinder speichern!")
                Return False
            End If
            ' Reached when no manufacturer is selected, when the user declined the mismatch
            ' prompt, or when the mode is neither value.
            Return False
        Catch ex As Exception
            ' Logs and shows the error. The function then returns the default False, so cmdEnd
            ' keeps the form open.
            LogHandler.ShowError(GetType(SMZylinderEdit), "Fehler beim Speichern des Zylinders " & ex.Message, ex)
        Finally
            ' Also runs after the nested save methods return, so the connection ends up closed on
            ' every path.
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Refuses a number that already exists in the selected Anlage, then maps the placeholders to
    ''' "" and inserts the row with parameters. It reads the new id back and writes both history
    ''' records. Any exception shows a message and returns the default False. It runs without
    ''' opening the connection itself; SaveZylinder closes it afterwards.
    ''' </summary>
    Private Function SaveNeueZylinder() As Boolean
        Try
            'Check ob Zylindernr nicht schon in der SA vorhanden
            Dim drCheckZylNr As DataRow =
                m_datasource.RunQuery("select count(zylinder_nr) as cnt from t_schlm_zylinder where zylinder_nr=@zylinderNr and anlagen_id =@anlage",
                                      New DbParameter() {m_datasource.GetNewParameter("@zylinderNr", tbZylinderNr.Text),
                                                         m_datasource.GetNewParameter("@anlage", cbAnlage.SelectedValue)}).Rows(0)
            ' A count other than zero means some cylinder in this Anlage already has the number,
            ' so nothing is inserted.
            If drCheckZylNr("cnt") <> 0 Then
                MsgBox("Zylindernummer ist in dieser Schließanlage bereits vorhanden", MsgBoxStyle.Exclamation)
                Return False
            End If

            ' Each of the four lookups maps the placeholder "Bitte wählen" to an empty string, so
            ' the placeholder text itself is never stored.
            Dim zylinderSystem As String = ""
            If cbZylinderSystem.SelectedValue = "Bitte wählen" Then
                zylinderSystem = ""
            Else
                zylinderSystem = cbZylinderSystem.SelectedValue
            End If

            Dim zylinderLaenge As String = ""

            If cbZylinderLaenge.SelectedValue = "Bitte wählen" Then
                zylinderLaenge = ""
            Else
                zylinderLaenge = cbZylinderLaenge.SelectedValue
            End If

            Dim zylinderArt As String = ""
            If cbZylinderArt.SelectedValue = "Bitte wählen" Then
                zylinderArt = ""
            Else
                zylinderArt = cbZylinderArt.SelectedValue
            End If

            Dim zylinderFarbe As String = ""
            If cbZylinderFarbe.SelectedValue = "Bitte wählen" Then
                zylinderFarbe = ""
            Else
                zylinderFarbe = cbZylinderFarbe.SelectedValue
            End If

            ' Column list and VALUES placeholders must stay in the same order. The id is not
            ' listed because the database assigns it.
            Dim sqlInsert As String =
                "insert into t_schlm_zylinder (zylinder_nr,hersteller_id,zylinderlaenge,zylindersystem,zylinderart,zylinderfarbe,zyl_name,zyl_anzahl,anlagen_id,anmerkung,Standort,Einbauort,DetailsZumZylinder) values" & vbNewLine
            sqlInsert +=
                "(@zylinderNr, @hersteller, @zylinderLaenge, @zylinderSystem, @zylinderArt, @zylinderfarbe, @zylinderName, @zylinderAnzahl, @anlage, @anmerkung, @standort, @einbauort, @zylinderDetails)" & vbNewLine 'ID-Feld ist Primary key und auto_increment

            ' Parameter names must match the placeholders in sqlInsert one to one. The count is
            ' passed as the raw textbox text.
            Dim parameters As New List(Of DbParameter) From {
                m_datasource.GetNewParameter("@zylinderNr", tbZylinderNr.Text),
                m_datasource.GetNewParameter("@hersteller", cbHersteller.SelectedValue),
                m_datasource.GetNewParameter("@zylinderLaenge", zylinderLaenge),
                m_datasource.GetNewParameter("@zylinderSystem", zylinderSystem),
                m_datasource.GetNewParameter("@zylinderArt", zylinderArt),
                m_datasource.GetNewParameter("@zylinderfarbe", zylinderFarbe),
                m_datasource.GetNewParameter("@zylinderName", tbZylinderName.Text),
                m_datasource.GetNewParameter("@zylinderAnzahl", tbZylinderAnzahl.Text),
                m_datasource.GetNewParameter("@anlage", cbAnlage.SelectedValue),
                m_datasource.GetNewParameter("@anmerkung", tbAnmerkung.Text),
                m_datasource.GetNewParameter("@standort", tbStandort.Text),
                m_datasource.GetNewParameter("@einbauort", tbEinbauort.Text),
                m_datasource.GetNewParameter("@zylinderDetails", tbZylinderDetails.Text)
                }


            ' Inserts the single new row; the history steps below depend on it having been
            ' written.
            m_datasource.ExcecuteNonQuery(sqlInsert, parameters.ToArray)


            'ID des neuen Zylinders für Historie holen
            Dim maxAutoID As Integer = FMCommon.GetMaxAutoIDFromTable(m_datasource, "t_schlm_zylinder", "id")
            'Historie-Eintrag erzeugen
            'Parameter0: historie_neu Datei wird immer als neu angelegt(mit dem richtigen Prefix)
            'Parameter1: dateiname unverändert lassen.Ist sowieso nur eine txt und wird später nicht mehr abgefragt
            'Parameter2: Verzeichnis
            'Parameter3: Zylindernummer ist der Inhalt vom Feld Ereignis(enthält bei notiz immer die Zahl(1-n))
            'Parameter4:Value_guid = Anlagen-Id
            'Parameter5:Ereignis =Zylinder Neu
            'Parameter6:Datum
            'Parameter7:Bemerkung bei 5 (anlegen),6 (löschen),13 (anlegen),14 (löschen) nur die Tabelle protokolliert
            'Parameter8: Value_alt (bei Aktion Bearbeiten die alte Notiz-ID bleibt zzt. bestehen)
            'Parameter9: Value_neu
            'Parameter10: bearbeiter(Inhalt vom Feld Anwender)
            'Parameter11: Information(ist im Report das Feld Information. Wert 12 für Feld anwender)
            DBLayer.InsertHistorie("", "", m_datasource, tbZylinderNr.Text, m_AktuelleSAId,
                                   "Zylinder Neu", Now(), 0, maxAutoID, "", "", "Neuer Zylinder")
            'Neuen Historieneintrag mit allen Spalten
            DBLayer.InsertHistorieErweitert(m_datasource, m_AktuelleSAId, "Zylinder", "Neu", tbZylinderNr.Text, "", "", "")

            ' Reached only after the insert and both history calls succeed; any exception before
            ' this skips the success message.
            MsgBox("Speicherung erfolgreich", MsgBoxStyle.Information, "Zylinder anlegen")
            Return True
        Catch ex As Exception
            MsgBox("Es ist ein Fehler beim Speichern aufgetreten!", MsgBoxStyle.Critical, "Fehlermeldung: Zylinder speichern!")
        End Try

    End Function

    ''' <summary>
    ''' Opens the connection and rejects a number that already belongs to another cylinder in the
    ''' Anlage. It then updates all editable columns by id and, when the number differs from the
    ''' loaded one, rewrites it in both assignment tables. Finally it closes the connection and
    ''' writes the field history. It returns True on success and the default False after any
    ''' exception.
    ''' </summary>
    Private Function SaveBestehendeZylinder() As Boolean
        Try
            m_datasource.OpenConnection()
            'Check ob Zylinnernr nicht schon in der SA vorhanden
            Dim dtCheckZylNr As DataTable =
                m_datasource.RunQuery("select zylinder_nr,id from t_schlm_zylinder where zylinder_nr=@zylinderNr and anlagen_id =@anlage",
                                      New DbParameter() {m_datasource.GetNewParameter("@zylinderNr", tbZylinderNr.Text),
                                                         m_datasource.GetNewParameter("@anlage", cbAnlage.SelectedValue)})
            ' Rows(0) assumes the query returned a row; the edited cylinder itself normally
            ' matches, since its number is unchanged.
            Dim drCheckZylNr As DataRow = dtCheckZylNr.Rows(0)
            ' Only the first matching row is compared. For example, editing id 7 with number "A1":
            ' a returned id 7 is the cylinder itself and passes, while a returned id 9 blocks the
            ' save.
            If dtCheckZylNr.Rows.Count > 0 And drCheckZylNr("ID").ToString <> m_AktuelleZId Then
                MsgBox("Zylinder ist in dieser Schließanlage schon vorhanden", MsgBoxStyle.Exclamation)
                Return False
            End If

            ' Same placeholder-to-empty mapping as in SaveNeueZylinder, so both paths store
            ' identical values for an unset lookup.
            Dim zylinderSystem As String = ""
            If cbZylinderSystem.SelectedValue = "Bitte wählen" Then
                zylinderSystem = ""
            Else
                zylinderSystem = cbZylinderSystem.SelectedValue
            End If

            Dim zylinderLaenge As String = ""
            If cbZylinderLaenge.SelectedValue = "Bitte wählen" Then
                zylinderLaenge = ""
            Else
                zylinderLaenge = cbZylinderLaenge.SelectedValue
            End If

            Dim zylinderArt As String = ""
            If cbZylinderArt.SelectedValue = "Bitte wählen" Then
                zylinderArt = ""
            Else
                zylinderArt = cbZylinderArt.SelectedValue
            End If

            Dim zylinderFarbe As String = ""
            If cbZylinderFarbe.SelectedValue = "Bitte wählen" Then
                zylinderFarbe = ""
            Else
                zylinderFarbe = cbZylinderFarbe.SelectedValue
            End If

            ' Collects column/value pairs and a WHERE pair, then builds one UPDATE on
            ' T_SCHLM_ZYLINDER; the update touches only the row whose ID equals m_AktuelleZId.
            Dim iuMgr As New InsertUpateManager(m_datasource, "T_SCHLM_ZYLINDER")
            iuMgr.AddDataParameter("ZYLINDER_NR", tbZylinderNr.Text)
            iuMgr.AddDataParameter("HERSTELLER_ID", cbHersteller.SelectedValue)
            iuMgr.AddDataParameter("ZYLINDERLAENGE", zylinderLaenge)
            iuMgr.AddDataParameter("ZYLINDERSYSTEM", zylinderSystem)
            iuMgr.AddDataParameter("ZYLINDERART", zylinderArt)
            iuMgr.AddDataParameter("ZYLINDERFARBE", zylinderFarbe)
            iuMgr.AddDataParameter("ZYL_NAME", tbZylinderName.Text)
            iuMgr.AddDataParameter("ZYL_ANZAHL", tbZylinderAnzahl.Text)
            iuMgr.AddDataParameter("ANLAGEN_ID", cbAnlage.SelectedValue)
            iuMgr.AddDataParameter("Anmerkung", tbAnmerkung.Text)
            iuMgr.AddDataParameter("Standort", tbStandort.Text)
            iuMgr.AddDataParameter("Einbauort", tbEinbauort.Text)
            iuMgr.AddDataParameter("DetailsZumZylinder", tbZylinderDetails.Text)


            'Where - Klausel
            iuMgr.AddWhereParameter("ID", m_AktuelleZId)

            ' The cylinder row is written before the assignment tables are renumbered, so a
            ' failure here leaves the assignments untouched.
            iuMgr.PerformUpdate()
            'Update Zylinder-Nr. wenn geändert
            If Not (tbZylinderNr.Text = m_zylinder_nr_alt) Then
                m_datasource.RunQuery(
                    "UPDATE T_SCHLM_ZUWEISUNG_ZYLINDER SET ZYLINDER_NR=@zylinderNr WHERE ZYLINDER_NR=@zylindNrAlt AND ANLAGEN_ID=@anlagenId",
                    New DbParameter() {m_datasource.GetNewParameter("@zylinderNr", tbZylinderNr.Text),
                                       m_datasource.GetNewParameter("@zylindNrAlt", m_zylinder_nr_alt),
                                       m_datasource.GetNewParameter("@anlagenId", m_AktuelleSAId)})
                m_datasource.RunQuery(
                    "UPDATE T_SCHLM_ZUWEISUNG_TUER_SONST SET ZYLINDER_NR=@zylinderNr WHERE ZYLINDER_NR=@zylindNrAlt AND ANLAGEN_ID=@anlagenId",
                    New DbParameter() {m_datasource.GetNewParameter("@zylinderNr", tbZylinderNr.Text),
                                       m_datasource.GetNewParameter("@zylindNrAlt", m_zylinder_nr_alt),
                                       m_datasource.GetNewParameter("@anlagenId", m_AktuelleSAId)})

            End If
            m_datasource.CloseConnection() 'wird benötigt. Sonst 2 Verbindungen zelzeitig aktiv

            ' Runs after the connection is closed. It relies on m_dr, which exists only in edit
            ' mode, the only mode that reaches this method.
            SpeichernZylinderHistorie()

            MsgBox("Speicherung erfolgreich", MsgBoxStyle.Information, "Zylinder bearbeiten")

            Return True
        Catch ex As Exception
            MsgBox("Beim Update ist ein Fehler aufgetreten", MsgBoxStyle.Critical, "Fehlermeldung: Zylinder speichern!")
        Finally

            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Binds all rows of the sqlSMSAundLiegId resource query, with ID as value and Name as text,
    ''' then selects the current Anlage. No Try block here, so any error goes to the caller's Catch
    ''' in Load.
    ''' </summary>
    Private Sub LoadCBSA()
        'CB aufbauen
        m_datasource.OpenConnection()
        cbAnlage.ValueMember = "ID"
        cbAnlage.DisplayMember = "Name"
        cbAnlage.DataSource = m_datasource.RunQuery(My.Resources.sqlSMSAundLiegId)
        cbAnlage.SelectedValue = m_AktuelleSAId
        m_datasource.CloseConnection()
    End Sub

    ''' <summary>
    ''' Lists manufacturers of kategorie 1, sorted by name. In Neu mode it preselects the Anlage's
    ''' manufacturer, so that the mismatch prompt in SaveZylinder does not appear by default.
    ''' </summary>
    Private Sub LoadCBHersteller()
        m_datasource.OpenConnection()
        cbHersteller.DisplayMember = "Name"
        cbHersteller.ValueMember = "ID"
        cbHersteller.DataSource = m_datasource.RunQuery(My.Resources.sqlSMFirmenliste & " where kategorie=1 order by name")

        'Beim aufruf von neu, wird der Hersteller der Zylinder-Anlage vorbelegt
        If m_Mode = ModeEnum.Neu Then
            ' Joins manufacturer and Anlage to get the manufacturer id of the current Anlage. When
            ' no row comes back, the selection stays as bound.
            Dim dt As DataTable = m_datasource.RunQuery("select t_schlm_hersteller.id from t_schlm_hersteller,t_schlm_anlage where t_schlm_hersteller.id=t_schlm_anlage.hersteller_id and t_schlm_anlage.id=@anlagenId",
                                                        New DbParameter() {m_datasource.GetNewParameter("@anlagenId", m_AktuelleSAId)})
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                cbHersteller.SelectedValue = dr("id")
            End If

        End If
        m_datasource.CloseConnection()

    End Sub

    ''' <summary>
    ''' Loads the zylindersystem lookup list, sorted by short, and binds it with short as the value.
    ''' The same four-step pattern (query, add placeholder, bind, close) repeats for type, colour
    ''' and length.
    ''' </summary>
    Private Sub LoadCBZylinderSystem()
        Try
            m_datasource.OpenConnection()
            cbZylinderSystem.ValueMember = "short"
            Dim sql As String = My.Resources.sqlWiLookup & " order by short"
            ' The lookup type is put into the SQL text by string replacement of @type, not passed
            ' as a parameter.
            Dim dt As DataTable = m_datasource.RunQuery(sql.Replace("@type", "REG_1_zylindersystem"))
            'leerer dr zur Auswahl
            Dim dr As DataRow = dt.NewRow
            dr("short") = "Bitte wählen"
            ' Index 0 makes the placeholder the first item in the list.
            dt.Rows.InsertAt(dr, 0)
            cbZylinderSystem.DataSource = dt
            m_datasource.CloseConnection()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylinderEdit), "Fehler beim Laden der Zylindersysteme " & ex.Message, ex)
        Finally
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the zylinderart lookup, with short as the value.
    ''' </summary>
    Private Sub LoadCBZylinderArt()
        Try
            m_datasource.OpenConnection()
            cbZylinderArt.ValueMember = "short"
            Dim sql As String = My.Resources.sqlWiLookup & " order by short"
            Dim dt As DataTable = m_datasource.RunQuery(sql.Replace("@type", "REG_1_zylinderart"))
            'leerer dr zur Auswahl
            Dim dr As DataRow = dt.NewRow
            dr("short") = "Bitte wählen"
            dt.Rows.InsertAt(dr, 0)
            cbZylinderArt.DataSource = dt
            m_datasource.CloseConnection()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylinderEdit), "Fehler beim Laden der Zylinderarten " & ex.Message, ex)
        Finally
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the zylinderfarbe lookup, except that the value and the sort column are
    ''' short_long. This is why the placeholder is written into short_long here.
    ''' </summary>
    Private Sub LoadCBZylinderFarbe()
        Try
            m_datasource.OpenConnection()
            cbZylinderFarbe.ValueMember = "short_long"
            Dim sql As String = My.Resources.sqlWiLookup & " order by short_long"
            Dim dt As DataTable = m_datasource.RunQuery(sql.Replace("@type", "REG_1_zylinderfarbe"))
            'leerer dr zur Auswahl
            Dim dr As DataRow = dt.NewRow
            dr("short_long") = "Bitte wählen"
            dt.Rows.InsertAt(dr, 0)
            cbZylinderFarbe.DataSource = dt
            m_datasource.CloseConnection()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylinderEdit), "Fehler beim Laden der Zylinderfarben " & ex.Message, ex)
        Finally
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the zylinderlaenge lookup, with short as the value.
    ''' </summary>
    Private Sub LoadCBZylinderLaenge()
        Try
            m_datasource.OpenConnection()
            cbZylinderLaenge.ValueMember = "short"
            Dim sql As String = My.Resources.sqlWiLookup & " order by short"
            Dim dt As DataTable = m_datasource.RunQuery(sql.Replace("@type", "REG_1_zylinderlaenge"))
            'leerer dr zur Auswahl
            Dim dr As DataRow = dt.NewRow
            dr("short") = "Bitte wählen"
            dt.Rows.InsertAt(dr, 0)
            cbZylinderLaenge.DataSource = dt
            m_datasource.CloseConnection()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylinderEdit), "Fehler beim Laden der Zylinderlängen " & ex.Message, ex)
        Finally
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closes the hosting form without saving.
    ''' </summary>
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.ParentForm.Close()
    End Sub

    ''' <summary>
    ''' Saves and leaves the editor open whatever the result.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        SaveZylinder()
    End Sub

    ''' <summary>
    ''' Closes the host with DialogResult.OK only when saving succeeded. On failure the form stays
    ''' open with the entered values.
    ''' </summary>
    Private Sub cmdEnd_Click(sender As Object, e As EventArgs) Handles cmdEnd.Click
        If SaveZylinder() = True Then
            Me.ParentForm.DialogResult = DialogResult.OK
            Me.ParentForm.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the lookup maintenance dialog for lengths; after OK the combo is reloaded so that new
    ''' or changed entries appear.
    ''' </summary>
    Private Sub pbZylLaenge_Click(sender As Object, e As EventArgs) Handles pbZylLaenge.Click
        Dim frm As New LookupBearbeiten(m_datasource, "REG_1_zylinderlaenge")
        If SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, frm,
                                             FormBorderStyle.FixedDialog).ShowDialog(Me) = DialogResult.OK Then
            LoadCBZylinderLaenge()
        End If

    End Sub

    ''' <summary>
    ''' Same maintenance dialog for systems, reloading cbZylinderSystem after OK.
    ''' </summary>
    Private Sub pbZylSystem_Click(sender As Object, e As EventArgs) Handles pbZylSystem.Click
        Dim frm As New LookupBearbeiten(m_datasource, "REG_1_zylindersystem")
        If SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, frm,
                                             FormBorderStyle.FixedDialog).ShowDialog(Me) = DialogResult.OK Then
            LoadCBZylinderSystem()
        End If
    End Sub

    ''' <summary>
    ''' Same maintenance dialog for types, reloading cbZylinderArt after OK.
    ''' </summary>
    Private Sub pbZylArt_Click(sender As Object, e As EventArgs) Handles pbZylArt.Click
        Dim frm As New LookupBearbeiten(m_datasource, "REG_1_zylinderart")
        If SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, frm,
                                             FormBorderStyle.FixedDialog).ShowDialog(Me) = DialogResult.OK Then
            LoadCBZylinderArt()
        End If
    End Sub

    ''' <summary>
    ''' Same maintenance dialog for colours, reloading cbZylinderFarbe after OK.
    ''' </summary>
    Private Sub pbZylFarbe_Click(sender As Object, e As EventArgs) Handles pbZylFarbe.Click
        Dim frm As New LookupBearbeiten(m_datasource, "REG_1_zylinderfarbe")
        If SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, frm,
                                             FormBorderStyle.FixedDialog).ShowDialog(Me) = DialogResult.OK Then
            LoadCBZylinderFarbe()
        End If
    End Sub

    ''' <summary>
    ''' Reads the inherited policy for "Schluessel". For group levels above 300 with read rights,
    ''' the input panel is disabled and cmdEnd is hidden, whether or not write rights are set. All
    ''' other combinations leave the controls unchanged.
    ''' </summary>
    Private Sub Berechtigungen()
        Dim sec As DRARALIOSecurityPolicy =
                DRARALIOSecurityProvider.GetInheritedSecPolicy("Schluessel")

        ' Read-only case: the method returns early after locking.
        If (sec.GroupLevel > 300) And Not sec.AllowWrite And
           sec.AllowRead Then 'Nur Leserechte; was sollen sie in der Lookup-Tabelle machen!!

            TableLayoutPanel1.Enabled = False
            cmdEnd.Visible = False
            Return
        End If
        ' Write case: the same locking as the read-only case.
        If (sec.GroupLevel > 300) And sec.AllowWrite And
           sec.AllowRead Then 'Schreibrechte nur auf die eigenen Tabellen
            TableLayoutPanel1.Enabled = False
            cmdEnd.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Opens this editor's topic in the compiled help file.
    ''' </summary>
    Private Sub cmdHelp_Click(sender As System.Object, e As System.EventArgs) Handles cmdHelp.Click
        TORTERIO.PlugInLib.PlugInManager.ShowHelp(Me,
                                         "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyZylEdit")
    End Sub

    ''' <summary>
    ''' Compares m_dr's Original values with the controls and writes one history entry per changed
    ''' field, holding the old and new value. Name, manufacturer and count are checked here; the
    ''' four lookups are handed to DBLayer.SpeichernComboWertHistorie together with the row and
    ''' column name. Errors are logged, not thrown, so a failed history write does not undo the
    ''' saved update.
    ''' </summary>
    Private Sub SpeichernZylinderHistorie()
        'Änderungen speichern
        Try

            'Gründe für einen neuen Historie-Eintrag
            If If(IsDBNull(m_dr("zyl_name", DataRowVersion.Original)), "", m_dr("zyl_name", DataRowVersion.Original)) <> tbZylinderName.Text Then 'Änderung des Zylindernamen
                Dim alt_Zylindername As String = m_dr("zyl_name", DataRowVersion.Original).ToString
                DBLayer.InsertHistorie("", "", m_datasource, "", m_AktuelleSAId,
                                   "", Now(), 0, 0, alt_Zylindername, tbZylinderName.Text.ToString,
                                   "Änderung des Zylindernamen")
            End If
            ' Compares the original manufacturer id with the combo's SelectedValue; a NULL
            ' original counts as "".
            If If(IsDBNull(m_dr("hersteller_id", DataRowVersion.Original)), "", m_dr("hersteller_id", DataRowVersion.Original)) <> cbHersteller.SelectedValue Then 'Änderung des Herstellers
                Dim alt_hersteller_id As String = m_dr("hersteller_id", DataRowVersion.Original).ToString
                Dim neu_hersteller_id As String = cbHersteller.SelectedValue
                DBLayer.InsertHistorie("", "", m_datasource, "", m_AktuelleSAId,
                                   "", Now(), 0, 0, alt_hersteller_id, neu_hersteller_id,
                                   "Änderung des Herstellers")
            End If
            ' Compared as text. For example, an original 4 and a textbox "5" write an entry with
            ' old "4" and new "5".
            If If(IsDBNull(m_dr("zyl_anzahl", DataRowVersion.Original)), "", m_dr("zyl_anzahl", DataRowVersion.Original)) <> tbZylinderAnzahl.Text Then
                'Änderung der zylinderanzahl
                Dim alt_anzahl As String = m_dr("zyl_anzahl", DataRowVersion.Original).ToString
                Dim neu_anzahl As String = tbZylinderAnzahl.Text.ToString
                DBLayer.InsertHistorie("", "", m_datasource, "", m_AktuelleSAId,
                                   "", Now(), 0, 0, alt_anzahl, neu_anzahl, "Änderung der zylinderanzahl")
            End If
            'Combo-Boxes
            Dim spaltenname As String = "Zylinderlaenge"
            Dim infotext As String = "Änderung der Zylinderlänge"
            Dim wertNeu As String = cbZylinderLaenge.SelectedValue
            Dim wertAlt As String = m_dr(spaltenname, DataRowVersion.Original).ToString
            ' CInt of the Anlage id; a non-numeric value raises an error, which the Catch logs,
            ' and the lookup history is then skipped.
            Dim anlId As Integer = CInt(m_AktuelleSAId)
            ' The same three variables are reused for each lookup column. Each call receives the
            ' new combo value, which may still be the placeholder, and the original column text.
            DBLayer.SpeichernComboWertHistorie(m_datasource, wertNeu, wertAlt, anlId, infotext, m_dr, spaltenname)
            spaltenname = "Zylindersystem"
            infotext = "Änderung des Zylindersystems"
            wertNeu = cbZylinderSystem.SelectedValue
            wertAlt = m_dr(spaltenname, DataRowVersion.Original).ToString
            DBLayer.SpeichernComboWertHistorie(m_datasource, wertNeu, wertAlt, anlId, infotext, m_dr, spaltenname)

            spaltenname = "Zylinderart"
            infotext = "Änderung der Zylinderart"
            wertNeu = cbZylinderArt.SelectedValue
            wertAlt = m_dr(spaltenname, DataRowVersion.Original).ToString
            DBLayer.SpeichernComboWertHistorie(m_datasource, wertNeu, wertAlt, anlId, infotext, m_dr, spaltenname)

            spaltenname = "Zylinderfarbe"
            infotext = "Änderung der Zylinderfarbe"
            wertNeu = cbZylinderFarbe.SelectedValue
            wertAlt = m_dr(spaltenname, DataRowVersion.Original).ToString
            DBLayer.SpeichernComboWertHistorie(m_datasource, wertNeu, wertAlt, anlId, infotext, m_dr, spaltenname)

        Catch ex As Exception
            LogHandler.ShowError(GetType(SMSchluesselEdit), "Fehler beim Speichern der Historiedaten " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user choose a length from a grid with short and long columns. The selected short
    ''' value is then pushed into the combo, whose ValueMember is also short.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        Try
            Dim dtsp As New dtSpalten
            dtsp.AddNeueSpalte("colZylinderlaengeK", "Kurz", "short", 120, DataGridViewAutoSizeColumnMode.None)
            dtsp.AddNeueSpalte("colZylinderlaengeL", "Lang", "long", 120, DataGridViewAutoSizeColumnMode.Fill)

            Dim sql As String = My.Resources.sqlWiLookup
            ' The same lookup resource as the combo loader, but without sorting and without the
            ' placeholder row.
            Dim dt As DataTable = m_datasource.RunQuery(sql.Replace("@type", "REG_1_zylinderlaenge"))

            Dim frmAuswahl As New FAuswahl(m_datasource, "Auswahl Zylinderlänge",
                                           My.Resources.PlugInIcon,
                                           "Auswahl", dt, dtsp, "short")
            frmAuswahl.StartPosition = FormStartPosition.CenterParent
            frmAuswahl.ShowDialog()

            ' Whatever AuswahlString returns is set as SelectedValue; the combo selects the row
            ' whose short value matches.
            cbZylinderLaenge.SelectedValue = frmAuswahl.AuswahlString
            frmAuswahl.Dispose()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylinderEdit), "Fehler bei der Auswahl " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same picker for the system lookup, writing the chosen short value into cbZylinderSystem.
    ''' </summary>
    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click
        Try
            Dim dtsp As New dtSpalten
            dtsp.AddNeueSpalte("colZylinderlaengeK", "Kurz", "short", 120, DataGridViewAutoSizeColumnMode.None)
            dtsp.AddNeueSpalte("colZylinderlaengeL", "Lang", "long", 120, DataGridViewAutoSizeColumnMode.None)

            Dim sql As String = My.Resources.sqlWiLookup
            Dim dt As DataTable = m_datasource.RunQuery(sql.Replace("@type", "REG_1_zylindersystem"))

            Dim frmAuswahl As New FAuswahl(m_datasource, "Auswahl Zylindersystem",
                                           My.Resources.PlugInIcon,
                                           "Auswahl", dt, dtsp, "short")
            frmAuswahl.StartPosition = FormStartPosition.CenterParent
            frmAuswahl.ShowDialog()

            cbZylinderSystem.SelectedValue = frmAuswahl.AuswahlString
            frmAuswahl.Dispose()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylinderEdit), "Fehler bei der Auswahl " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same picker for the type lookup, writing the chosen short value into cbZylinderArt.
    ''' </summary>
    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        Try
            Dim dtsp As New dtSpalten
            dtsp.AddNeueSpalte("colZylinderlaengeK", "Kurz", "short", 120, DataGridViewAutoSizeColumnMode.None)
            dtsp.AddNeueSpalte("colZylinderlaengeL", "Lang", "long", 120, DataGridViewAutoSizeColumnMode.None)

            Dim sql As String = My.Resources.sqlWiLookup
            Dim dt As DataTable = m_datasource.RunQuery(sql.Replace("@type", "REG_1_zylinderart"))

            Dim frmAuswahl As New FAuswahl(m_datasource, "Auswahl Zylinderart",
                                           My.Resources.PlugInIcon,
                                           "Auswahl", dt, dtsp, "short")
            frmAuswahl.StartPosition = FormStartPosition.CenterParent
            frmAuswahl.ShowDialog()

            cbZylinderArt.SelectedValue = frmAuswahl.AuswahlString
            frmAuswahl.Dispose()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylinderEdit), "Fehler bei der Auswahl " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Colour picker with a single short_long column, matching the colour combo's ValueMember, so
    ''' the returned string can be selected directly.
    ''' </summary>
    Private Sub PictureBox5_Click(sender As Object, e As EventArgs) Handles PictureBox5.Click
        Try
            Dim dtsp As New dtSpalten
            dtsp.AddNeueSpalte("colZylinderlaengeK", "Bezeichnung", "short_long", 120, DataGridViewAutoSizeColumnMode.None)


            Dim sql As String = My.Resources.sqlWiLookup
            Dim dt As DataTable = m_datasource.RunQuery(sql.Replace("@type", "REG_1_zylinderfarbe"))

            Dim frmAuswahl As New FAuswahl(m_datasource, "Auswahl Zylinderfarbe",
                                           My.Resources.PlugInIcon,
                                           "Auswahl", dt, dtsp, "short_long")
            frmAuswahl.StartPosition = FormStartPosition.CenterParent
            frmAuswahl.ShowDialog()

            cbZylinderFarbe.SelectedValue = frmAuswahl.AuswahlString
            frmAuswahl.Dispose()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMZylinderEdit), "Fehler bei der Auswahl " & ex.Message, ex)
        End Try

    End Sub

End Class
