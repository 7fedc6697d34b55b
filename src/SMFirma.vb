' Edits one company record of the table t_schlm_hersteller in a form control. In edit mode the
' load handler reads the row whose id was passed to the constructor into the text boxes and locks
' the category choice; in new mode it preselects the first category. Both save buttons go through
' saveFirma, which requires a name, maps the category text to 1 or 2, rejects any field containing
' a single quote and then dispatches on the mode to an insert or a transactional update. The
' update reports its outcome only through the shared flag m_BearbeitenOk, which saveFirma reads
' right after the call. Each database method closes the connection in its own Finally block.
Imports System.Data.Common
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Public Class SMFirma
    ''' <summary>
    ''' Data source passed to the constructor and used by the load handler and both save methods.
    ''' </summary>
    Private m_datasource As TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_AktuelleFId As String
    Private m_AktuelleSAId As String
    ''' <summary>
    ''' Neu or Bearbeiten chooses between an empty form saved by an insert and a loaded row saved by
    ''' an update; any other value loads nothing, and saveFirma then writes nothing after validation
    ''' and returns True.
    ''' </summary>
    Private m_Mode As ModeEnum
    ''' <summary>
    ''' Result of the last SaveBestehendeFirma call: reset to False at its start and set to True
    ''' only after the commit.
    ''' </summary>
    Private m_BearbeitenOk As Boolean
    ''' <summary>
    ''' The arguments are stored and Berechtigungen runs after InitializeComponent, so the panel and
    ''' button it disables or hides already exist.
    ''' </summary>
    Public Sub New(Datasource As TORTERIODataSource, Mode As ModeEnum, SelectedFautoId As String, AktuelleSAId As String)
        Me.InitializeComponent()
        m_datasource = Datasource
        m_AktuelleFId = SelectedFautoId
        m_AktuelleSAId = AktuelleSAId
        m_Mode = Mode
        Berechtigungen()
        'Kontext sensitive Hilfe
        CType(Me.hlp, TORTERIO.BLL.TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))
    End Sub

    Private Sub SMZylinder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tmpdatarow As DataRow
        Dim strSql As String
        Try
            m_datasource.OpenConnection()

            ' The items are added in this order so that index 0 matches kategorie 1 and index 1
            ' matches kategorie 2, both when loading here and when saving in saveFirma.
            cbFirmaKategorie.Items.Add("Hersteller")
            cbFirmaKategorie.Items.Add("Lieferant")

            If m_Mode = ModeEnum.Bearbeiten Then
                strSql = "select * from t_schlm_hersteller where id=" & m_AktuelleFId
                ' Rows(0) takes the first row of the result; if no row has this id, the access
                ' throws, the Catch shows its message and the fields stay empty.
                tmpdatarow = m_datasource.RunQuery(strSql).Rows(0)
                tbFirmaName.Text = tmpdatarow.Item("name").ToString
                tbFirmaAdresse.Text = tmpdatarow.Item("adresse").ToString
                tbFirmaPLZ.Text = tmpdatarow.Item("plz").ToString
                tbFirmaOrt.Text = tmpdatarow.Item("ort").ToString
                tbFirmaTelefon.Text = tmpdatarow.Item("tel").ToString
                tbFirmaFax.Text = tmpdatarow.Item("fax").ToString
                tbFirmaMobil.Text = tmpdatarow.Item("mobil").ToString
                tbFirmaEmail.Text = tmpdatarow.Item("email").ToString
                tbAnsprech1.Text = tmpdatarow.Item("person1").ToString
                tbAnsprech2.Text = tmpdatarow.Item("person2").ToString
                tbAnsprech3.Text = tmpdatarow.Item("person3").ToString
                tbAnsprech4.Text = tmpdatarow.Item("person4").ToString
                ' A stored kategorie other than 1 or 2 leaves no item selected; saveFirma then
                ' matches neither text and writes kategorie 0 on the next save.
                If tmpdatarow.Item("kategorie") = 1 Then
                    cbFirmaKategorie.SelectedIndex = 0
                ElseIf tmpdatarow.Item("kategorie") = 2 Then
                    cbFirmaKategorie.SelectedIndex = 1
                End If
                ' Disabled so an existing company keeps its category; in new mode the combo stays
                ' enabled.
                cbFirmaKategorie.Enabled = False
            ElseIf m_Mode = ModeEnum.Neu Then
                cbFirmaKategorie.SelectedIndex = 0
            End If
            ' The Finally block closes again, so the connection ends up closed both after success
            ' and after an error.
            m_datasource.CloseConnection()
        Catch tmpex As Exception
            MsgBox("Fehler beim Laden der Firmenliste", MsgBoxStyle.Information Or MsgBoxStyle.OkCancel)
        Finally
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only for a validation failure, a failed SaveNeueFirma or a failed
    ''' SaveBestehendeFirma. An exception in this body is reported and then falls through to
    ''' Return True.
    ''' </summary>
    Private Function saveFirma() As Boolean
        ' Stays 0 when no item is selected, and that 0 is what gets saved.
        Dim Firmakategorie As Integer
        Try

            ' Trim rejects a name made only of spaces; every other field may be empty.
            If Not Trim(tbFirmaName.Text) = "" Then
                If cbFirmaKategorie.SelectedItem = "Hersteller" Then
                    Firmakategorie = 1
                ElseIf cbFirmaKategorie.SelectedItem = "Lieferant" Then
                    Firmakategorie = 2
                End If
                ' Fields are checked top to bottom, and the first one containing a single quote
                ' shows its own message and returns False; for example, a quote in both PLZ and
                ' Email reports only PLZ, and nothing is written.
                If tbFirmaName.Text.Contains("'") = False Then 'keine einfachen Anführungszeichen beim abspeichern, da sonst Fehler
                    If tbFirmaAdresse.Text.Contains("'") = False Then
                        If tbFirmaPLZ.Text.Contains("'") = False Then
                            If tbFirmaOrt.Text.Contains("'") = False Then
                                If tbFirmaTelefon.Text.Contains("'") = False Then
                                    If tbFirmaFax.Text.Contains("'") = False Then
                                        If tbFirmaMobil.Text.Contains("'") = False Then
                                            If tbFirmaEmail.Text.Contains("'") = False Then
                                                If tbAnsprech1.Text.Contains("'") = False Then
                                                    If tbAnsprech2.Text.Contains("'") = False Then
                                                        If tbAnsprech3.Text.Contains("'") = False Then
                                                            If tbAnsprech4.Text.Contains("'") = False Then

                                                                ' Reached only when the name is present and every
                                                                ' field has passed the quote check.
                                                                If m_Mode = ModeEnum.Neu Then
                                                                    If SaveNeueFirma(Firmakategorie) = False Then
                                                                        Return False
                                                                    End If
                                                                ElseIf m_Mode = ModeEnum.Bearbeiten Then
                                                                    ' SaveBestehendeFirma returns no value, so success
                                                                    ' is read from m_BearbeitenOk, which that call sets.
                                                                    SaveBestehendeFirma(Firmakategorie)
                                                                    If Not m_BearbeitenOk Then
                                                                        Return False
                                                                    End If
                                                                End If
                                                            Else
                                                                MsgBox("Ansprechpartner 4 darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                                                                Return False
                                                            End If
                                                        Else
                                                            MsgBox("Ansprechpartner 3 darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                                                            Return False
                                                        End If
                                                    Else
                                                        MsgBox("Ansprechpartner 2 darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                                                        Return False
                                                    End If
                                                Else
                                                    MsgBox("Ansprechpartner1 darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                                                    Return False
                                                End If
                                            Else
                                                MsgBox("Email darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                                                Return False
                                            End If
                                        Else
                                            MsgBox("Mobilnummer darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                                            Return False
                                        End If
                                    Else
                                        MsgBox("Fax darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                                        Return False
                                    End If
                                Else
                                    MsgBox("Telefon darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                                    Return False
                                End If
                            Else
                                MsgBox("Ort darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                                Return False
                            End If
                        Else
                            MsgBox("PLZ darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                            Return False
                        End If
                    Else
                        MsgBox("Firmenadresse darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                        Return False
                    End If
                Else
                    MsgBox("Firmenname darf kein ' beinhalten", MsgBoxStyle.Exclamation)
                    Return False
                End If
            Else
                MsgBox("Bitte geben Sie einen Firmennamen ein!", MsgBoxStyle.Critical)
                Return False
            End If
        Catch tmpException As Exception
            MsgBox("Es ist ein Fehler beim Speichern aufgetreten!", MsgBoxStyle.Critical)
        Finally
            ' Runs even when a save method has already closed the connection in its own Finally
            ' block.
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Inserts a new row with the next id and the current field values; it reports any exception in
    ''' a message box and returns False, otherwise True.
    ''' </summary>
    Public Function SaveNeueFirma(kategorie As Integer) As Boolean
        Dim NeueId As String

        Dim strSQL As String
        Try
            ' The highest existing id plus one becomes the new id, for example 41 gives 42; if the
            ' lookup yields an empty string, id 1 is used.
            NeueId = m_datasource.GetValue("select max(id)+1 as id from t_schlm_hersteller") & ""
            If NeueId = String.Empty Then
                NeueId = 1
            End If

            strSQL = "insert into t_schlm_hersteller (id,name,adresse,plz,ort,tel,fax,mobil,email,kategorie,person1,person2,person3,person4) "
            strSQL = strSQL & "values (@fid,@name,@adresse,@plz,@ort,@tel,@fax,@mobil,@email,@kategorie,@person1,@person2,@person3,@person4)"
            ' The values are passed as parameters rather than written into the SQL text; NeueId
            ' goes in as a string and kategorie as the integer.
            m_datasource.RunQuery(strSQL, New DbParameter() {m_datasource.GetNewParameter("fid", NeueId), m_datasource.GetNewParameter("name", tbFirmaName.Text),
                    m_datasource.GetNewParameter("adresse", tbFirmaAdresse.Text), m_datasource.GetNewParameter("plz", tbFirmaPLZ.Text), m_datasource.GetNewParameter("ort", tbFirmaOrt.Text),
                    m_datasource.GetNewParameter("tel", tbFirmaTelefon.Text), m_datasource.GetNewParameter("fax", tbFirmaFax.Text), m_datasource.GetNewParameter("mobil", tbFirmaMobil.Text),
                    m_datasource.GetNewParameter("email", tbFirmaEmail.Text), m_datasource.GetNewParameter("kategorie", kategorie), m_datasource.GetNewParameter("person1", tbAnsprech1.Text),
                    m_datasource.GetNewParameter("person2", tbAnsprech2.Text), m_datasource.GetNewParameter("person3", tbAnsprech3.Text), m_datasource.GetNewParameter("person4", tbAnsprech4.Text)})
            Return True

        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Daten!" + vbNewLine + ex.Message, MsgBoxStyle.Critical)
            Return False
        Finally
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Updates the row with id m_AktuelleFId, reports success or failure through a message box
    ''' and records the outcome in m_BearbeitenOk.
    ''' </summary>
    Public Sub SaveBestehendeFirma(kategorie As Integer)
        ' Cleared first so that an exception anywhere below leaves it False for saveFirma.
        m_BearbeitenOk = False
        Try
            Dim paraID, paraName, paraAdresse, paraPLZ, paraOrt, paraTel, paraFax, paramobil, paraEmail, paraKategorie, parapers1, parapers2, parapers3, parapers4 As DbParameter
            Dim myTrans As System.Data.Common.DbTransaction
            Dim myCommand As System.Data.Common.DbCommand
            Dim strSql As String

            m_datasource.OpenConnection()
            ' The update runs in a transaction on the data source's connection and is committed
            ' only after ExecuteNonQuery returns.
            myTrans = m_datasource.Connection.BeginTransaction()
            myCommand = m_datasource.Connection.CreateCommand
            strSql = "update t_schlm_hersteller set name=@name,adresse=@adresse,plz=@plz,ort=@ort,tel=@tel,"
            strSql = strSql & "fax=@fax,mobil=@mobil,email=@email,kategorie=@kategorie,person1=@person1,person2=@person2,person3=@person3,person4=@person4 where id=@fid"
            paraName = m_datasource.GetNewParameter("name", tbFirmaName.Text)
            paraAdresse = m_datasource.GetNewParameter("adresse", tbFirmaAdresse.Text)
            paraPLZ = m_datasource.GetNewParameter("plz", tbFirmaPLZ.Text)
            paraOrt = m_datasource.GetNewParameter("ort", tbFirmaOrt.Text)
            paraTel = m_datasource.GetNewParameter("tel", tbFirmaTelefon.Text)
            paraFax = m_datasource.GetNewParameter("fax", tbFirmaFax.Text)
            paramobil = m_datasource.GetNewParameter("mobil", tbFirmaMobil.Text)
            paraEmail = m_datasource.GetNewParameter("email", tbFirmaEmail.Text)
            paraKategorie = m_datasource.GetNewParameter("kategorie", kategorie)
            parapers1 = m_datasource.GetNewParameter("person1", tbAnsprech1.Text)
            parapers2 = m_datasource.GetNewParameter("person2", tbAnsprech2.Text)
            parapers3 = m_datasource.GetNewParameter("person3", tbAnsprech3.Text)
            parapers4 = m_datasource.GetNewParameter("person4", tbAnsprech4.Text)
            ' The parameters are added in the order their placeholders appear in the statement,
            ' with @fid last to match the where clause.
            paraID = m_datasource.GetNewParameter("fid", m_AktuelleFId)
            myCommand.CommandText = strSql
            myCommand.Parameters.AddRange(New DbParameter() {paraName, paraAdresse, paraPLZ, paraOrt, paraTel, paraFax, paramobil, paraEmail, paraKategorie, parapers1, parapers2, parapers3, parapers4, paraID})
            myCommand.Transaction = myTrans
            myCommand.ExecuteNonQuery()
            myTrans.Commit()
            ' Set only after Commit, so a failed update or commit leaves the flag False and
            ' saveFirma returns False.
            m_BearbeitenOk = True
            myCommand.Dispose()
            myCommand = Nothing
            ' Success and failure are both shown here, so the callers show no further message for
            ' an update.
            MsgBox("Speicherung erfolgreich", MsgBoxStyle.Information)
            m_datasource.CloseConnection()
        Catch tmpex As Exception
            MsgBox("Fehler beim Speichern der Daten!", MsgBoxStyle.Critical)
        Finally
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub
    'Exit
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' Closes the hosting form, not just this control, and saves nothing.
        Dim pform As Form
        pform = Me.ParentForm
        pform.Close()
    End Sub
    'Speichern
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' The result is ignored: after a failed validation or save, the form stays open with the
        ' user's input unchanged.
        saveFirma()
    End Sub
    'Speichern und Schließen
    Private Sub cmdEnd_Click(sender As Object, e As EventArgs) Handles cmdEnd.Click
        ' The form closes with DialogResult OK only when saveFirma returns True; otherwise it
        ' stays open for correction.
        If saveFirma() Then
            Me.ParentForm.DialogResult = DialogResult.OK
            Me.ParentForm.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads the inherited policy for the area Schluessel. When the group level is above 300 and
    ''' read access is granted, the input panel is disabled and the save-and-close button hidden,
    ''' whether or not write is allowed. For example, level 400 with read and write still gets a
    ''' locked panel, while level 300, or no read access, leaves the controls as designed.
    ''' </summary>
    Private Sub Berechtigungen()
        Dim tmpSecPolicy As DRARALIOSecurityPolicy
        tmpSecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Schluessel")
        If tmpSecPolicy.GroupLevel > 300 And tmpSecPolicy.AllowWrite = False And tmpSecPolicy.AllowRead = True Then 'Wenn Read-Only keine Buttons anzeigen
            TableLayoutPanel1.Enabled = False
            cmdEnd.Visible = False
            Exit Sub
        ElseIf tmpSecPolicy.GroupLevel > 300 And tmpSecPolicy.AllowWrite = True And tmpSecPolicy.AllowRead = True Then
            TableLayoutPanel1.Enabled = False
            cmdEnd.Visible = False
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ' Opens the key management page inside the compiled help file, at the KeyEdit anchor, with
        ' this control as the owner.
        TORTERIO.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyEdit")
    End Sub
End Class
