Imports TORTERIO.XMLStructure
Imports GarlaRen.DBLayer
Imports TORTERIO.BLL
Imports TORTERIO.PlugInLib
Imports TORTERIO.TORTERIO_Theming

''' <summary>
''' A Windows Forms user control that creates or edits one key row in t_schlm_schluessel for a given
''' locking system. The constructor stores the data source, the mode and the ids, then applies
''' permissions. Load fills the four combo boxes, reads the system's manufacturer and, in edit mode,
''' copies the stored row into the controls and keeps it in m_dr. Both save buttons run
''' save_Schluessel, which validates the input and then calls the insert or the update routine
''' depending on m_Mode. An update may also rename the key number in related tables, then writes
''' history entries by comparing m_dr's original values with the controls.
''' </summary>
Public Class SMSchluesselEdit
    ''' <summary>
    ''' Shared by every method. Each loader opens and closes the connection itself, and every
    ''' Finally block closes it again.
    ''' </summary>
    Private m_datasource As TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy
    ''' <summary>
    ''' Read in the constructor. A GroupLevel of 500 or less shows picPlusMinus in edit mode.
    ''' </summary>
    Private m_SecPolicySchluesselAnzahlAendern As DRARALIOSecurityPolicy
    ''' <summary>
    ''' Key id kept as a string and concatenated straight into SQL. It is only read in edit mode and
    ''' by the plus/minus dialog.
    ''' </summary>
    Private m_AktuelleKId As String
    Private m_AktuelleSAId As String
    Private m_Mode As ModeEnum
    ''' <summary>
    ''' Count loaded in edit mode, used as a lower bound on save. For example, with a stored count
    ''' of 3, entering 2 is rejected and 3 or 4 is accepted.
    ''' </summary>
    Private m_BestehendeKAnzahl As Integer
    ''' <summary>
    ''' Manufacturer id of the locking system as text. A DBNull becomes "", which differs from any
    ''' selected manufacturer.
    ''' </summary>
    Private m_SAHersteller As String
    ''' <summary>
    ''' Key number as loaded. Related rows are looked up by this value when the number changes.
    ''' </summary>
    Private m_schluessel_nr_alt As String
    ''' <summary>
    ''' Set only in edit mode. The row is never modified, so its Original version holds the values
    ''' as loaded.
    ''' </summary>
    Private m_dr As DataRow
    ''' <summary>
    ''' Frees the native icon handle that GetHicon creates in picPlusMinus_Click.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean


    ''' <summary>
    ''' Berechtigungen must run after m_Mode and m_SecPolicySchluesselAnzahlAendern are assigned,
    ''' because it reads both.
    ''' </summary>
    Public Sub New(ByVal Datasource As TORTERIODataSource, ByVal Mode As ModeEnum, ByVal SelectedKautoId As String, ByVal AktuelleSAId As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Me.m_datasource = Datasource
        Me.m_AktuelleKId = SelectedKautoId
        Me.m_AktuelleSAId = AktuelleSAId

        Me.m_SecPolicySchluesselAnzahlAendern = DRARALIOSecurityProvider.GetInheritedSecPolicy("SchluesselmanagementSchluesselAnzahlAendern")
        Me.m_Mode = Mode

        Berechtigungen()

        CType(Me.hlp, TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))
    End Sub

    ''' <summary>
    ''' Also called directly by picPlusMinus_Click after that dialog returns OK, which re-reads the
    ''' row and the combo lists. Any exception shows one generic message and can leave the controls
    ''' partly filled.
    ''' </summary>
    Private Sub SMKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            Me.m_datasource.OpenConnection()
            LoadCBSA()
            LoadCBHersteller()
            LoadCBKeyArt()
            LoadCBKeyMehrfach()

            ' The system stays fixed to the one preselected in LoadCBSA. Both save paths write
            ' anlagen_id from this selection.
            Me.cbAnlage.Enabled = False

            ' Rows(0) throws if the system id has no row, and the Catch block below then handles
            ' it.
            Dim drHF As DataRow = Me.m_datasource.RunQuery("select hersteller_id from t_schlm_anlage where id =" + Me.m_AktuelleSAId).Rows(0)
            Me.m_SAHersteller = drHF("hersteller_id").ToString

            If Me.m_Mode = ModeEnum.Bearbeiten Then

                Dim sql As String = "select * from t_schlm_schluessel where id=" & Me.m_AktuelleKId
                Dim dt As DataTable = Me.m_datasource.RunQuery(sql)
                Me.m_dr = dt.Rows(0)
                cbAnlage.SelectedValue = m_dr("anlagen_id").ToString
                tbKeyNr.Text = m_dr("schluessel_nr").ToString
                tbKeyName.Text = m_dr("schl_name").ToString
                tbSchluesselbeschreibung.Text = m_dr("schluesselbeschreibung").ToString
                If Not IsDBNull(m_dr("hersteller_id")) Then

                    ' Assigned as the raw value rather than as text. A null manufacturer leaves
                    ' the combo's default selection.
                    cbHersteller.SelectedValue = m_dr("hersteller_id")
                End If
                tbKeyAnzahl.Text = m_dr("schl_anzahl").ToString

                ' An empty or null value selects the "Bitte wählen" row that LoadCBKeyArt inserts.
                ' The mehrfach field below follows the same rule.
                If m_dr("art").ToString = "" Then
                    cbKeyArt.SelectedValue = "Bitte wählen"
                Else
                    cbKeyArt.SelectedValue = m_dr("art").ToString
                End If

                If m_dr("mehrfach").ToString = "" Then
                    cbKeyMehrfach.SelectedValue = "Bitte wählen"
                Else
                    cbKeyMehrfach.SelectedValue = m_dr("mehrfach").ToString
                End If

                ' Implicit string-to-integer conversion. A non-numeric stored count throws and
                ' ends up in the Catch block.
                m_BestehendeKAnzahl = m_dr("schl_anzahl").ToString
                Me.m_schluessel_nr_alt = m_dr("schluessel_nr").ToString

                ' Locks the number in edit mode. m_schluessel_nr_alt keeps the loaded value for
                ' the comparison on save.
                Me.tbKeyNr.Enabled = False

                Me.m_datasource.CloseConnection()
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Liste", MsgBoxStyle.Critical)
        Finally
            If Not Me.m_datasource Is Nothing Then

                Me.m_datasource.CloseConnection()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and each failure shows its own message and returns False:
    ''' number, name, manufacturer, a count above zero, then no apostrophe in the number or name.
    ''' Next comes the manufacturer confirmation, and only then the mode-specific save. If m_Mode
    ''' matches neither case, execution reaches the final Return True without writing anything.
    ''' </summary>
    Private Function save_Schluessel() As Boolean
        Try
            If Not Trim(tbKeyNr.Text) = "" Then


                If Not Trim(tbKeyName.Text) = "" Then
                    If Not Me.cbHersteller.SelectedValue Is Nothing Then
                        ' AndAlso keeps non-numeric text such as "abc" from reaching the numeric
                        ' comparison. "0" and "-2" fail the second test, while "3" passes.
                        If IsNumeric(Me.tbKeyAnzahl.Text) AndAlso Me.tbKeyAnzahl.Text > 0 Then

                            ' Number and name are rejected if they contain an apostrophe. The
                            ' other text fields are instead escaped by doubling quotes in the SQL
                            ' builders.
                            If Not Me.tbKeyNr.Text.Contains("'") Then
                                If Not Me.tbKeyName.Text.Contains("'") Then
                                    Dim res As String = "ja"
                                    'Herstellercheck
                                    If Me.m_SAHersteller <> Me.cbHersteller.SelectedValue Then
                                        ' Answering No returns False before any write happens. For
                                        ' example, if the system's manufacturer is "4" and the
                                        ' selection is 7, this question appears.
                                        If MsgBox("Hersteller des Zylinders ist ein unterschiedlich zum Hersteller der Schließanlage!" & vbNewLine & " Wollen Sie trotzdem speichern?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                            res = "ja"
                                        Else
                                            res = "nein"
                                            Return False
                                        End If
                                    End If


                                    ' Always "ja" when reached, because the No answer has already
                                    ' returned.
                                    If res = "ja" Then ' ist der zylinder gleich dem Hersteller


                                        Select Case Me.m_Mode
                                            Case ModeEnum.Neu ' neu 
                                                Return SaveNeueSchluessel()

                                            Case ModeEnum.Bearbeiten ' akutell bearbeiten
                                                ' Compares the integer with the text. For example, a
                                                ' stored count of 5 rejects an entry of 4 but
                                                ' accepts 5 or 6.
                                                If Me.m_BestehendeKAnzahl > Me.tbKeyAnzahl.Text Then
                                                    MsgBox("Anzahl der Schlüssel darf sich nicht verringern!", MsgBoxStyle.Exclamation)
                                                    Return False
                                                Else
                                                    Return SaveBestehendeSchluessel()
                                                End If
                                        End Select

                                    End If

                                Else
                                    MsgBox("Schlüsselname darf kein ' beinhalten", MsgBoxStyle.Critical)
                                    Return False
                                End If
                            Else
                                MsgBox("Schlüsselnummer darf kein ' beinhalten", MsgBoxStyle.Critical)
                                Return False
                            End If
                        Else
                            MsgBox("Anzahl muss ausgefüllt werden.(numerisch + größer 0)!", MsgBoxStyle.Critical)
                            Return False
                        End If


                    Else
                        MsgBox("Bitte wählen Sie einen Hersteller aus!", MsgBoxStyle.Information)
                        Return False
                    End If

                Else
                    MsgBox("Bitte geben Sie einen Schlüssel-Name ein!", MsgBoxStyle.Critical)
                    Return False
                End If

            Else
                MsgBox("Bitte geben Sie eine Schlüssel-Nr. an!", MsgBoxStyle.Critical)
                Return False
            End If
        Catch ex As Exception
            MsgBox("Speicherung war nicht erfolgreich", MsgBoxStyle.Critical)
            Return False

        Finally
            If Not Me.m_datasource Is Nothing Then

                Me.m_datasource.CloseConnection()
            End If

        End Try

        Return True

    End Function

    ''' <summary>
    ''' The duplicate check, the insert, the id lookup and the two history calls run in sequence. On
    ''' an exception the function ends without a Return, so Visual Basic's Boolean default of False
    ''' is the result.
    ''' </summary>
    Private Function SaveNeueSchluessel() As Boolean
        Try
            ' Duplicates are counted only within the same anlagen_id, so the same number in
            ' another system is allowed.
            If Me.m_datasource.RunQuery("select count(schluessel_nr) as cnt from t_schlm_schluessel where schluessel_nr='" + Me.tbKeyNr.Text + "' and anlagen_id =" & Me.cbAnlage.SelectedValue).Rows(0)("cnt") <> 0 Then
                MsgBox("Schlüsselnummer ist in dieser Schließanlage bereits vorhanden", MsgBoxStyle.Exclamation)
                Return False
            End If

            Dim art As String = ""
            ' The placeholder is stored as an empty string, which Load maps back to the
            ' placeholder.
            If Me.cbKeyArt.SelectedValue = "Bitte wählen" Then
                art = ""
            Else
                art = Me.cbKeyArt.SelectedValue
            End If
            Dim mehrfach As String = ""


            If Me.cbKeyMehrfach.SelectedValue = "Bitte wählen" Then
                mehrfach = ""
            Else
                mehrfach = Me.cbKeyMehrfach.SelectedValue
            End If

            ' Values follow the column order. Manufacturer id, system id and count are unquoted
            ' numbers, and text fields have single quotes doubled; for example, Tür 'A' becomes
            ' 'Tür ''A'''.
            Dim sqlInsert As String = "insert into t_schlm_schluessel(schluessel_nr,hersteller_id,art,schl_name,mehrfach,anlagen_id,schl_anzahl,schluesselbeschreibung) values" & vbNewLine
            sqlInsert &= "('" & Me.tbKeyNr.Text.Replace("'", "''") & "'," & Me.cbHersteller.SelectedValue & ",'" & art.Replace("'", "''") & "','" & Me.tbKeyName.Text.Replace("'", "''") & "','" & mehrfach.Replace("'", "''") & "'," & Me.cbAnlage.SelectedValue & "," & Me.tbKeyAnzahl.Text & ",'" & Me.tbSchluesselbeschreibung.Text.Replace("'", "''") & "')"
            Me.m_datasource.ExcecuteNonQuery(sqlInsert)
            ' The highest id in the id column after the insert is passed as the key id of the
            ' history entry.
            Dim LastID As Integer = FMCommon.GetMaxAutoIDFromTable(Me.m_datasource, "t_schlm_schluessel", "id")
            DBLayer.InsertHistorie("", "", Me.m_datasource, Me.tbKeyNr.Text, Me.cbAnlage.SelectedValue, "Schlüssel-Neu", Now, False, LastID, "", "", "neuer Schlüssel angelegt (" & Me.tbKeyNr.Text & ")")
            DBLayer.InsertHistorieErweitert(m_datasource, Me.cbAnlage.SelectedValue, "Schlüssel", "Neu", "", Me.tbKeyNr.Text, "", "")

            ' Shown only after the insert and both history calls have completed.
            MsgBox("Speicherung erfolgreich", MsgBoxStyle.Information)
            Return True

        Catch ex As Exception
            MsgBox("Es ist ein Fehler beim Speichern aufgetreten!", MsgBoxStyle.Critical)

        End Try
    End Function

    ''' <summary>
    ''' This method checks for duplicates, updates the row, renames related rows if the number
    ''' changed, then writes history. An exception shows a message and returns the default False.
    ''' </summary>
    Private Function SaveBestehendeSchluessel() As Boolean
        Try
            ' Only the first matching row is compared. When editing id 17 with number "A1", a
            ' match on id 17 passes and a match on id 23 is rejected.
            Dim dtKeyNr As DataTable = Me.m_datasource.RunQuery("select schluessel_nr,id  from t_schlm_schluessel where schluessel_nr='" + Me.tbKeyNr.Text + "' and anlagen_id =" & Me.cbAnlage.SelectedValue)
            If dtKeyNr.Rows.Count > 0 AndAlso dtKeyNr.Rows(0)("id").ToString <> Me.m_AktuelleKId Then
                MsgBox("Schlüsselnummer ist in dieser Schließanlage bereits vorhanden", MsgBoxStyle.Exclamation)
                Return False

            End If


            Dim art As String = ""
            If Me.cbKeyArt.SelectedValue = "Bitte wählen" Then
                art = ""
            Else
                art = Me.cbKeyArt.SelectedValue
            End If
            Dim mehrfach As String = ""

            If Me.cbKeyMehrfach.SelectedValue = "Bitte wählen" Then
                mehrfach = ""
            Else
                mehrfach = Me.cbKeyMehrfach.SelectedValue
            End If

            ' The statement is built in three parts and limited by m_AktuelleKId to this one key
            ' row.
            Dim sqlUpdate As String = "update t_schlm_schluessel set schluessel_nr='" & Me.tbKeyNr.Text.Replace("'", "''") & "',hersteller_id=" & Me.cbHersteller.SelectedValue & ",art='" & art.Replace("'", "''") & "'" & vbNewLine
            sqlUpdate &= ",schl_name='" & Me.tbKeyName.Text.Replace("'", "''") & "',mehrfach='" + mehrfach.Replace("'", "''") + "',anlagen_id=" & Me.cbAnlage.SelectedValue & ",schl_anzahl=" & Me.tbKeyAnzahl.Text & " " & vbNewLine
            sqlUpdate &= ",schluesselbeschreibung='" & Me.tbSchluesselbeschreibung.Text.Replace("'", "''") & "'" & vbNewLine

            sqlUpdate &= "where id = " & Me.m_AktuelleKId
            Me.m_datasource.ExcecuteNonQuery(sqlUpdate)


            'Änderung der Schlüsselnummer -> auch Ändern der 'ZUweisungen
            If Not Me.tbKeyNr.Text = Me.m_schluessel_nr_alt Then
                ' These rows are matched by the old number and by m_AktuelleSAId, not by the combo
                ' value. Each statement runs on its own, so if a later one throws, the earlier
                ' ones stay applied and the Catch message appears.
                sqlUpdate = "update t_schlm_zuweisung_personal set schluessel_nr='" & Me.tbKeyNr.Text.Replace("'", "''") & "' where schluessel_nr='" & Me.m_schluessel_nr_alt.Replace("'", "''") & "' and anlagen_id=" & Me.m_AktuelleSAId
                Me.m_datasource.ExcecuteNonQuery(sqlUpdate)
                sqlUpdate = "update t_schlm_zuweisung_Zylinder set schluessel_nr='" & Me.tbKeyNr.Text.Replace("'", "''") & "' where schluessel_nr='" & Me.m_schluessel_nr_alt.Replace("'", "''") & "' and anlagen_id=" & Me.m_AktuelleSAId
                Me.m_datasource.ExcecuteNonQuery(sqlUpdate)
                sqlUpdate = "update t_schlm_historie set schluessel_nr='" & Me.tbKeyNr.Text.Replace("'", "''") & "' where schluessel_nr='" & Me.m_schluessel_nr_alt.Replace("'", "''") & "' and anlagen_id=" & Me.m_AktuelleSAId
                Me.m_datasource.ExcecuteNonQuery(sqlUpdate)
            End If
            ' Runs after the update and compares against m_dr's original values. It catches its
            ' own errors, so a history failure does not change the return value.
            Me.SpeichernSchluesselHistorie()
            MsgBox("Speicherung erfolgreich", MsgBoxStyle.Information)
            Return True

        Catch ex As Exception
            MsgBox("Beim Speichern ist ein Fehler aufgetreten", MsgBoxStyle.Critical)

        End Try

    End Function

    ''' <summary>
    ''' Binds the ID and Name columns of the resource query and preselects the current system. The
    ''' error message appends the exception text.
    ''' </summary>
    Private Sub LoadCBSA()

        Try
            Me.m_datasource.OpenConnection()

            With Me.cbAnlage
                .ValueMember = "ID"
                .DisplayMember = "Name"
                .DataSource = Me.m_datasource.RunQuery(My.Resources.sqlSMSAundLiegId)
                .SelectedValue = Me.m_AktuelleSAId
            End With
            Me.m_datasource.CloseConnection()
        Catch Err As Exception

            MsgBox("Fehler beim Laden der Schließanlagen" & Err.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
        Finally
            If Not Me.m_datasource Is Nothing Then

                Me.m_datasource.CloseConnection()
            End If

        End Try
    End Sub

    Private Sub LoadCBHersteller()
        Try
            Me.m_datasource.OpenConnection()

            With Me.cbHersteller
                .DisplayMember = "Name"
                .ValueMember = "ID"
                ' " where kategorie=1" is appended to the resource query, so that query must end
                ' where a WHERE clause can follow.
                .DataSource = Me.m_datasource.RunQuery(My.Resources.sqlSMFirmenliste & " where kategorie=1")

            End With
            ' For a new key, the system's manufacturer is preselected through a join. If the join
            ' returns no row, the combo keeps its default.
            If Me.m_Mode = ModeEnum.Neu Then
                Dim dt As DataTable = Me.m_datasource.RunQuery("select t_schlm_hersteller.id from t_schlm_hersteller,t_schlm_anlage where t_schlm_hersteller.id=t_schlm_anlage.hersteller_id and t_schlm_anlage.id=" + Me.m_AktuelleSAId)
                If dt.Rows.Count > 0 Then
                    Dim dr As DataRow = dt.Rows(0)
                    Me.cbHersteller.SelectedValue = dr("id")
                End If
            End If
            Me.m_datasource.CloseConnection()

        Catch ex As Exception
            MsgBox("Fehler bei laden der Firmen", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)

        Finally
            If Not Me.m_datasource Is Nothing Then

                Me.m_datasource.CloseConnection()
            End If


        End Try
    End Sub

    
    ''' <summary>
    ''' Also called by PictureBox1_Click after the lookup editor closes with OK.
    ''' </summary>
    Private Sub LoadCBKeyArt()
        Try
            Me.m_datasource.OpenConnection()
            Me.cbKeyArt.ValueMember = "short"
            Me.cbKeyArt.DisplayMember = "short_long"
            Dim str As String = My.Resources.sqlWiLookup
            ' "@type" is replaced as plain text in the resource query before it runs.
            Dim dt As DataTable = Me.m_datasource.RunQuery(str.Replace("@type", "REG_1_schluesselart"))

            Dim newrow As DataRow
            newrow = dt.NewRow
            newrow("short") = "Bitte wählen"
            newrow("short_long") = "Bitte wählen"
            ' Inserted at position 0 with both columns set to "Bitte wählen", so it appears first
            ' and matches the placeholder check in both save methods.
            dt.Rows.InsertAt(newrow, 0)


            Me.cbKeyArt.DataSource = dt


            Me.m_datasource.CloseConnection()
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Schlüsselarten", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
        Finally
            If Not Me.m_datasource Is Nothing Then

                Me.m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    Private Sub LoadCBKeyMehrfach()
        Try
            Me.m_datasource.OpenConnection()

            ' Only ValueMember is set here, and the placeholder row fills only the "short" column.
            Me.cbKeyMehrfach.ValueMember = "short"


            Dim str As String = My.Resources.sqlWiLookup
            Dim dt As DataTable = Me.m_datasource.RunQuery(str.Replace("@type", "REG_1_mehrfach_sperrbar"))

            Dim newrow As DataRow
            newrow = dt.NewRow
            newrow("short") = "Bitte wählen"
            dt.Rows.InsertAt(newrow, 0)

            Me.cbKeyMehrfach.DataSource = dt


            Me.m_datasource.CloseConnection()
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Liste('mehrfach')", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)

        Finally
            If Not Me.m_datasource Is Nothing Then

                Me.m_datasource.CloseConnection()
            End If


        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Closes the hosting form without saving. A ParentForm must exist.
        Me.ParentForm.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Saves and keeps the form open, and the result is ignored.
        save_Schluessel()
    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        ' Closes with DialogResult.OK only when the save returned True, so failed validation keeps
        ' the form open.
        If save_Schluessel() Then
            Me.ParentForm.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.ParentForm.Close()
        End If


    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Opens the key-type lookup editor as a modal dialog. On OK the key-type combo is reloaded
        ' so new entries appear.
        Dim lu As New LookupBearbeiten(Me.m_datasource, "REG_1_schluesselart")
        If SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, lu, FormBorderStyle.FixedDialog).ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.LoadCBKeyArt()
        End If
    End Sub

    Private Sub Berechtigungen()
        Try
            ' A local variable that shadows the field of the same name.
            Dim m_SecPolicy As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Schluessel")

            '' Darstellungselemente abschalten
            If m_SecPolicy.GroupLevel > 300 And m_SecPolicy.AllowWrite = False And m_SecPolicy.AllowRead Then
                TableLayoutPanel1.Enabled = False
                Me.cmdEnd.Visible = False
            ElseIf m_SecPolicy.GroupLevel > 300 And m_SecPolicy.AllowWrite = True And m_SecPolicy.AllowRead = True Then
                TableLayoutPanel1.Enabled = False
                Me.cmdEnd.Visible = False
            End If

            If Me.m_SecPolicySchluesselAnzahlAendern.GroupLevel <= 500 Then
                Me.picPlusMinus.Visible = True

            Else
                Me.picPlusMinus.Visible = False
            End If

            ' The mode overrides the earlier setting: a new key always hides picPlusMinus, and
            ' editing reapplies the 500 limit. For example, 500 is visible and 501 is hidden.
            If Me.m_Mode = ModeEnum.Neu Then
                Me.picPlusMinus.Visible = False
            ElseIf Me.m_Mode = ModeEnum.Bearbeiten Then
                Me.picPlusMinus.Visible = Me.m_SecPolicySchluesselAnzahlAendern.GroupLevel <= 500
            End If

        Catch ex As Exception
            ' Errors are logged and shown, and the controls keep their designer defaults.
            TORTERIO.LogHandler.ShowError(GetType(SMSchluesselEdit), "Fehler bei der Berechtigung " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Name, manufacturer and count are each compared with their loaded value, with DBNull treated
    ''' as "". Each difference is passed to DBLayer.InsertHistorie with the old and new values. Art
    ''' and mehrfach are passed to SpeichernComboWertHistorie along with m_dr and the column name.
    ''' </summary>
    Private Sub SpeichernSchluesselHistorie()
        Try
            'Name
            If If(IsDBNull(Me.m_dr("schl_name", DataRowVersion.Original)), "", Me.m_dr("schl_name", DataRowVersion.Original)) <> Me.tbKeyName.Text Then
                DBLayer.InsertHistorie("", "", Me.m_datasource, Me.tbKeyNr.Text, Me.m_AktuelleSAId, "", Now, False, Me.m_AktuelleKId, Convert.ToString(Me.m_dr("schl_name", DataRowVersion.Original)), Me.tbKeyName.Text.ToString, "Änderung des Schlüsselnamen")
            End If
            'Hersteller
            If If(IsDBNull(Me.m_dr("hersteller_id", DataRowVersion.Original)), "", Me.m_dr("hersteller_id", DataRowVersion.Original)) <> Me.cbHersteller.SelectedValue Then
                DBLayer.InsertHistorie("", "", Me.m_datasource, Me.tbKeyNr.Text, Me.m_AktuelleSAId, "", Now, False, Me.m_AktuelleKId, Convert.ToString(Me.m_dr("hersteller_id", DataRowVersion.Original)), Me.cbHersteller.SelectedValue, "Änderung des Herstellers")
            End If
            'Anzahl
            If If(IsDBNull(Me.m_dr("schl_anzahl", DataRowVersion.Original)), "", Me.m_dr("schl_anzahl", DataRowVersion.Original)) <> Me.tbKeyAnzahl.Text Then
                DBLayer.InsertHistorie("", "", Me.m_datasource, Me.tbKeyNr.Text, Me.m_AktuelleSAId, "", Now, False, Me.m_AktuelleKId, Convert.ToString(Me.m_dr("schl_anzahl", DataRowVersion.Original)), Me.tbKeyAnzahl.Text.ToString, "Änderung der Schlüsselanzahl")
            End If
            'Art 
            DBLayer.SpeichernComboWertHistorie(Me.m_datasource, Me.cbKeyArt.SelectedValue, Me.m_dr("art", DataRowVersion.Original).ToString, Me.m_AktuelleSAId, "Änderung der Schlüsselart", Me.m_dr, "art")
            'Mehrfach
            DBLayer.SpeichernComboWertHistorie(Me.m_datasource, Me.cbKeyMehrfach.SelectedValue, Me.m_dr("mehrfach", DataRowVersion.Original).ToString, Me.m_AktuelleSAId, "Änderung bei den Eigenschaften Mehrfach", Me.m_dr, "mehrfach")
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SMSchluesselEdit), "Fehler beim Speichern der Historiedaten " + ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyEdit")
    End Sub

    Private Sub picPlusMinus_Click(sender As Object, e As EventArgs) Handles picPlusMinus.Click
        Try
            ' Receives the data source, key id, system id, key number and selected system.
            Dim formSAAnzahl As New FSchluesselPlusMinus(Me.m_datasource, Me.m_AktuelleKId, Me.m_AktuelleSAId, Me.tbKeyNr.Text.ToString, Me.cbAnlage.SelectedValue, Me.tbKeyNr.Text)
            formSAAnzahl.StartPosition = FormStartPosition.CenterParent
            Dim hIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
            ' The handle from GetHicon stays in use as the form icon while the dialog is open.
            formSAAnzahl.Icon = Icon.FromHandle(hIcon)
            Dim ergebnis As DialogResult = formSAAnzahl.ShowDialog
            ' Released only after ShowDialog returns, once the dialog no longer shows the icon.
            DestroyIcon(hIcon)
            If ergebnis = Windows.Forms.DialogResult.OK Then
                ' Reloads the row so the changed count and m_BestehendeKAnzahl reflect the
                ' dialog's work.
                Me.SMKey_Load(Me, Nothing)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SMSchluesselEdit), "Fehler bei der Auswahl " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
End Class
