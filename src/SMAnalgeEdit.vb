' Creates a new locking-system record in t_schlm_anlage or edits an existing one, depending on the
' mode passed to the constructor. The constructor stores the data source, mode and id and applies
' the "Schluessel" permission policy before the control is shown. The Load event fills the
' Objekttyp, Hersteller and Lieferant combos and, in edit mode, reads the record into the
' controls. The location combos cascade: a new Objekttyp reloads the Liegenschaften, and a new
' Liegenschaft reloads the Objekte. Saving validates the inputs, then either inserts the record
' with four default configuration rows, or updates it and writes history rows by comparing the
' loaded row m_dr with the current control values.
Imports System.Data.Common
Imports TORTERIO.XMLStructure
Imports Secure.Interface
Imports DRARALIOSecure
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL

Public Class SMAnalgeEdit
    ''' <summary>
    ''' Shared by every loader and saver; most of them open and close the connection themselves, so
    ''' no connection stays open between calls.
    ''' </summary>
    Private m_datasource As TORTERIODataSource
    ''' <summary>
    ''' Set by Berechtigungen during construction; LoadCBLiegenschaft also reads its GroupLevel to
    ''' decide whether properties are filtered by write permission.
    ''' </summary>
    Private m_SecPolicy As DRARALIOSecurityPolicy
    ''' <summary>
    ''' Neu chooses the insert path in SaveAnlage; Bearbeiten chooses the update path and makes the
    ''' Load handler read the existing record.
    ''' </summary>
    Private m_mode As ModeEnum

    ''' <summary>
    ''' Stays 0 when the constructor receives an empty id, as in new mode; in edit mode it keys the
    ''' load query, the update's WHERE clause and the history entries.
    ''' </summary>
    Private m_SMAId As Integer

    ''' <summary>
    ''' Set only by LoadAnlagendaten, so it is Nothing in new mode; its Original values are the
    ''' baseline for SaveHistorieSchliessanlage.
    ''' </summary>
    Private m_dr As DataRow

#Region "Handling"
    ''' <summary>
    ''' The id arrives as a string and is converted with CInt, so a non-empty value that is not
    ''' numeric throws here. Berechtigungen runs inside the constructor, so the controls are already
    ''' disabled before the first display.
    ''' </summary>
    Public Sub New(ByVal Datasource As TORTERIODataSource, ByVal Mode As ModeEnum, ByVal schliessanlagenId As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        m_datasource = Datasource
        m_mode = Mode
        If schliessanlagenId <> "" Then
            m_SMAId = CInt(schliessanlagenId)
        End If
        Berechtigungen()

        CType(hlp, TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))
    End Sub

    ''' <summary>
    ''' Order matters: binding the Objekttyp combo selects its first row and starts the cascade that
    ''' fills Liegenschaften and Objekte. Those lists must exist before LoadAnlagendaten sets their
    ''' selected values.
    ''' </summary>
    Public Sub SMAnlage_Onload(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' The loaders close the connection themselves, so each later query reopens it.
            m_datasource.OpenConnection()
            ' Layout stays suspended while the combos fill; ResumeLayout sits in Finally, so it
            ' also runs after a failed load.
            Panel1.SuspendLayout()

            LoadCBObjekttyp()
            LoadCBHersteller()
            LoadCBLieferant()

            ' Only edit mode reads an existing record; in new mode the inputs stay empty.
            If m_mode = ModeEnum.Bearbeiten Then
                LoadAnlagendaten()
            End If

        Catch ex As Exception
            ' Any load failure gives one generic message, and the form stays open with whatever
            ' lists were already filled.
            MsgBox("Laden der Daten war nicht erfolgreich", MsgBoxStyle.Critical)
        Finally
            Panel1.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order: number (trimmed), name (untrimmed, so a name of only spaces
    ''' passes), a real property and a non-empty object text. The first failure shows its message
    ''' and returns False. If the save itself throws, the Catch shows a message and the function
    ''' ends without Return, which yields the default False.
    ''' </summary>
    Private Function SaveAnlage() As Boolean
        Try
            If Trim(tbAnlageNr.Text) <> "" Then
                If tbName.Text <> "" Then
                    ' "xxx" is the value of the placeholder row that LoadCBLiegenschaft puts
                    ' first.
                    If cbLiegenschaft.SelectedValue <> "xxx" Then
                        ' This check reads the combo's Text, so the "Alle" row with objid "0"
                        ' passes and is saved as object 0.
                        If cbObjekt.Text <> "" Then
                            If (m_mode = ModeEnum.Neu) Then
                                Return SaveNeueAnlage()
                            ElseIf (m_mode = ModeEnum.Bearbeiten) Then
                                Return SaveBestehendeAnlage()
                            End If
                        Else
                            MsgBox("Bitte wählen Sie ein Objekt aus!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fehlermeldung Schließanlage speichern!")
                        End If
                    Else
                        MsgBox("Bitte wählen Sie eine Liegenschaft aus!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fehlermeldung Schließanlage speichern!")
                    End If
                Else
                    MsgBox("Bitte geben Sie den Namen der Schließanlage ein!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fehlermeldung Schließanlage speichern!")
                End If
            Else
                MsgBox("Bitte geben Sie eine Anlagennummer ein!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fehlermeldung Schließanlage speichern!")
            End If
            Return False
        Catch ex As Exception
            MsgBox("Speicherung fehlgeschlagen", MsgBoxStyle.OkOnly, "Fehlermeldung Schließanlage speichern!")
        End Try
    End Function

    ''' <summary>
    ''' Rejects a number that already exists, takes max(id)+1 as the new id, and inserts the record
    ''' with parameters. It then adds four configuration rows on the same command. Returns True only
    ''' after all five inserts succeed; on an error it shows the exception text and returns the
    ''' default False.
    ''' </summary>
    Private Function SaveNeueAnlage() As Boolean
        Dim cmdUeber As DbCommand = Nothing
        Try
            m_datasource.OpenConnection()
            ' Apostrophes are doubled so the literal stays valid: a number O'1 becomes 'O''1' in
            ' the query.
            Dim pruefenNr As DataTable = m_datasource.RunQuery("select id from t_schlm_anlage where nr='" & Replace(tbAnlageNr.Text, "'", "''") & "'")
            If pruefenNr.Rows.Count > 0 Then
                MsgBox("Anlagennummer ist bereits vorhanden!", MsgBoxStyle.Exclamation)
                Return False
            End If

            Dim dt As New DataTable

            ' With ids 1 to 7 the query returns 8; on an empty table max(id) is NULL, so the field
            ' is DBNull and is set to 1 below.
            Dim dr As DataRow = m_datasource.RunQuery("select max(id)+1 as id  from t_schlm_anlage").Rows(0)

            If dr("ID").ToString = String.Empty Then
                dr("ID") = 1
            End If

            ' One command serves all five inserts; the parameters added for the record insert stay
            ' attached, and the later statements do not reference them.
            cmdUeber = m_datasource.Connection.CreateCommand

            Dim verantwortliche As String = ""
            ' The Tag holds the PNRs chosen in the person selector; with no person chosen, an
            ' empty string is stored.
            If tbVerantwortlicher.Tag IsNot Nothing Then
                verantwortliche = tbVerantwortlicher.Tag.ToString
            End If

            Dim comma As String = "insert into t_schlm_anlage (id,name,nr,lieg_id,obj_id,text_aus,text_rueck,text_verlust,hersteller_id,lieferanten_id,PNR_Verantwortlicher) values"
            comma = comma & "(" & dr("ID").ToString & _
                        ",@name,@nr,@liegid,@objid,@textaus,@textrueck,@textverlust,@herstellerid,@lieferantenid,@verantwortlicher)"

            cmdUeber.Parameters.Clear()
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("name", tbName.Text))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("nr", tbAnlageNr.Text))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("liegid", cbLiegenschaft.SelectedValue.ToString))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("objid", cbObjekt.SelectedValue.ToString))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("textaus", tbSausgabe.Text))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("textrueck", tbSrueckgabe.Text))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("textverlust", tbSverlust.Text))
            ' Appending "" turns a Nothing SelectedValue into an empty string when the company
            ' list is empty or nothing is selected.
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("herstellerid", cbHersteller.SelectedValue & ""))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("lieferantenid", cbLieferant.SelectedValue & ""))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("verantwortlicher", verantwortliche))
            cmdUeber.CommandText = comma
            cmdUeber.ExecuteNonQuery()

            ' Every new record gets four configuration rows whose param0 and param1 are equal:
            ' Schlüssel, Zylinder and the two combinations, all keyed by the new id.
            Dim konfig As String = "insert into t_schlm_konfig(anlagen_id,param0,param1) values(" & dr("ID").ToString & ",'Schlüssel','Schlüssel')"
            cmdUeber.CommandText = konfig
            cmdUeber.ExecuteNonQuery()

            Dim konfig2 As String = "insert into t_schlm_konfig(anlagen_id,param0,param1) values(" & dr("ID").ToString & ",'Zylinder','Zylinder')"
            cmdUeber.CommandText = konfig2
            cmdUeber.ExecuteNonQuery()

            Dim konfig3 As String = "insert into t_schlm_konfig(anlagen_id,param0,param1) values(" & dr("ID").ToString & ",'Schlüssel-Zylinder','Schlüssel-Zylinder')"
            cmdUeber.CommandText = konfig3
            cmdUeber.ExecuteNonQuery()

            Dim konfig4 As String = "insert into t_schlm_konfig(anlagen_id,param0,param1) values(" & dr("ID").ToString & ",'Zylinder-Schlüssel','Zylinder-Schlüssel')"
            cmdUeber.CommandText = konfig4
            cmdUeber.ExecuteNonQuery()

            cmdUeber.Dispose()
            ' Clearing the reference keeps the Finally block from disposing the command a second
            ' time.
            cmdUeber = Nothing
            MsgBox("Speicherung erfolgreich", MsgBoxStyle.Information, "Schließanlage anlegen")
            Return True
        Catch ex As Exception
            MsgBox("Fehler beim Anlegen. " & ex.Message, MsgBoxStyle.Critical)
        Finally
            If cmdUeber IsNot Nothing Then
                cmdUeber.Dispose()
            End If
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Updates every editable column of record m_SMAId, then closes the connection and writes
    ''' history entries. The history step runs only if the update did not throw. It catches its own
    ''' errors, so the function still returns True when history logging fails.
    ''' </summary>
    Private Function SaveBestehendeAnlage() As Boolean
        Dim comma As String
        Dim cmdUeber As DbCommand

        Try
            m_datasource.OpenConnection()
            cmdUeber = m_datasource.Connection.CreateCommand
            comma = "update t_schlm_anlage  set name=@name" & _
                ",nr=@nr,text_aus=@textaus" & vbCrLf & ",text_rueck=@textrueck,text_verlust=@textverlust" & _
                ",hersteller_id=@herstellerid," & vbCrLf & "lieg_id=@liegid" & _
                ",obj_id=@objid," & vbCrLf & "PNR_Verantwortlicher=@verantwortlicher," & vbCrLf & "lieferanten_id=@lieferantenid where id = " & m_SMAId
            cmdUeber.Parameters.Clear()
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("name", tbName.Text))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("nr", tbAnlageNr.Text))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("textaus", tbSausgabe.Text))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("textrueck", tbSrueckgabe.Text))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("textverlust", tbSverlust.Text))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("herstellerid", cbHersteller.SelectedValue & ""))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("liegid", cbLiegenschaft.SelectedValue & ""))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("objid", cbObjekt.SelectedValue & ""))
            ' In edit mode LoadAnlagendaten fills this Tag, so it is expected to be set here.
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("verantwortlicher", tbVerantwortlicher.Tag.ToString))
            cmdUeber.Parameters.Add(m_datasource.GetNewParameter("lieferantenid", cbLieferant.SelectedValue & ""))
            cmdUeber.CommandText = comma
            cmdUeber.ExecuteNonQuery()
            cmdUeber.Dispose()
            cmdUeber = Nothing
            ' The connection is closed before the history step and closed again in Finally.
            m_datasource.CloseConnection()
            SaveHistorieSchliessanlage()
            MsgBox("Update der Schließanlage war erfolgreich!", MsgBoxStyle.Information, "Schließanlage bearbeiten")
            Return True
        Catch ex As Exception
            MsgBox("Update der Schließanlage ist fehlgeschlagen!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fehlermeldung Schließanlage speichern!")
        Finally

            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try


    End Function

    ''' <summary>
    ''' Checks nine columns. For each one whose original value in m_dr differs from the control, it
    ''' writes one history entry with the old value, the new value and a description. For example,
    ''' renaming "Nord" to "Nord 2" writes one entry with both names. A failure logs once and skips
    ''' the remaining comparisons.
    ''' </summary>
    Private Function SaveHistorieSchliessanlage()
        Try
            If m_dr("name", DataRowVersion.Original) <> tbName.Text.ToString Then
                DBLayer.InsertHistorie("", "", m_datasource, "", m_SMAId, "", Now, False, 0, m_dr("name", DataRowVersion.Original), tbName.Text.ToString, "Änderung des Schließanlagennamen")
            End If
            If m_dr("nr", DataRowVersion.Original) <> tbAnlageNr.Text.ToString Then
                DBLayer.InsertHistorie("", "", m_datasource, "", m_SMAId, "", Now, False, 0, m_dr("nr", DataRowVersion.Original), tbAnlageNr.Text.ToString, "Änderung der Anlagennummer")
            End If
            ' These id columns are compared with SelectedValue as Objects, so the comparison uses
            ' Visual Basic late binding.
            If m_dr("hersteller_id", DataRowVersion.Original) <> cbHersteller.SelectedValue Then
                DBLayer.InsertHistorie("", "", m_datasource, "", m_SMAId, "", Now, False, 0, m_dr("hersteller_id", DataRowVersion.Original), cbHersteller.SelectedValue, "Änderung des Herstellers")
            End If
            If m_dr("lieferanten_id", DataRowVersion.Original) <> cbLieferant.SelectedValue Then
                DBLayer.InsertHistorie("", "", m_datasource, "", m_SMAId, "", Now, False, 0, m_dr("lieferanten_id", DataRowVersion.Original), cbLieferant.SelectedValue, "Änderung des Lieferanten")
            End If
            If m_dr("text_aus", DataRowVersion.Original) <> tbSausgabe.Text Then
                DBLayer.InsertHistorie("", "", m_datasource, "", m_SMAId, "", Now, False, 0, m_dr("text_aus", DataRowVersion.Original), tbSausgabe.Text.ToString, "Änderung der Textausgabe")
            End If
            If m_dr("text_rueck", DataRowVersion.Original) <> tbSrueckgabe.Text Then
                DBLayer.InsertHistorie("", "", m_datasource, "", m_SMAId, "", Now, False, 0, m_dr("text_rueck", DataRowVersion.Original), tbSrueckgabe.Text.ToString, "Änderung der Textrückgabe")
            End If
            If m_dr("text_verlust", DataRowVersion.Original) <> tbSverlust.Text Then
                DBLayer.InsertHistorie("", "", m_datasource, "", m_SMAId, "", Now, False, 0, m_dr("text_verlust", DataRowVersion.Original), tbSverlust.Text.ToString, "Änderung des Verlusttextes")
            End If
            If m_dr("lieg_id", DataRowVersion.Original) <> cbLiegenschaft.SelectedValue Then
                DBLayer.InsertHistorie("", "", m_datasource, "", m_SMAId, "", Now, False, 0, m_dr("lieg_id", DataRowVersion.Original), cbLiegenschaft.SelectedValue, "Änderung des Liegenschaft")
            End If
            If m_dr("obj_id", DataRowVersion.Original) <> cbObjekt.SelectedValue Then
                DBLayer.InsertHistorie("", "", m_datasource, "", m_SMAId, "", Now, False, 0, m_dr("obj_id", DataRowVersion.Original), cbObjekt.SelectedValue, "Änderung des Objektes")
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SMAnalgeEdit), "Fehler beim Speichern in die Historietabelle " & vbNewLine & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Funktionen"
    ''' <summary>
    ''' Loads the distinct object types that are not empty and puts an "Alle" row first. Binding the
    ''' DataSource selects "Alle", which raises SelectedIndexChanged and loads every property.
    ''' </summary>
    Private Sub LoadCBObjekttyp()
        Try
            m_datasource.OpenConnection()
            cbObjekttyp.DisplayMember = "Objekttyp"
            cbObjekttyp.ValueMember = "Objekttyp"
            ' Appending '' and checking the length leaves out rows whose object type is empty.
            Dim dt As DataTable = m_datasource.RunQuery("select distinct objekttyp as Objekttyp from t_liegenschaft where Len(objekttyp + '') > 0 order by objekttyp")
            Dim dr As DataRow = dt.NewRow()
            dr("Objekttyp") = "Alle"
            dt.Rows.InsertAt(dr, 0)
            cbObjekttyp.DataSource = dt
            ' The connection is closed here and again in Finally; the second close also covers the
            ' error path.
            m_datasource.CloseConnection()
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SMAnalgeEdit), "Fehler beim Laden der Objekttypen " & vbNewLine & ex.Message, ex)

        Finally
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds the property list with labels of the form "Wirtschaftskoerper - liegid". Unless
    ''' "Alle" is chosen, it keeps only properties of the selected object type, whose quotes are
    ''' doubled for the literal.
    ''' </summary>
    Private Sub LoadCBLiegenschaft()
        Try
            cbLiegenschaft.ValueMember = "liegid"
            cbLiegenschaft.DisplayMember = "name"
            Dim comma As String = "SELECT liegid, wirtschaftskoerper + ' - ' + liegid AS name FROM  T_LIEGENSCHAFT" & vbCrLf
            comma = comma & "left join fmsproject on  fmsProject.RKV_KEY = T_LIEGENSCHAFT.LIEGID  " & vbCrLf
            If cbObjekttyp.Text <> "Alle" Then
                comma = comma & " where  liegid in (select liegid from t_liegenschaft where objekttyp='" & Replace(cbObjekttyp.Text, "'", "''") & "')"
            End If
            comma = comma & " order by  name"
            Dim dt As DataTable

            dt = m_datasource.RunQuery(comma)
            ' Only for group levels 101 to 300 is each property checked against its own
            ' project-dependent policy, and rows without write access are removed. Other levels,
            ' or no policy at all, see the full list.
            If (m_SecPolicy IsNot Nothing) Then
                If m_SecPolicy.GroupLevel > 100 AndAlso m_SecPolicy.GroupLevel <= 300 Then
                    ' The loop runs backwards so that RemoveAt shifts only rows already checked.
                    ' With rows 0 to 4, removing row 3 leaves rows 0 to 2 where they were.
                    For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                        Dim row As DataRow = dt.Rows(i)
                        Dim secpol As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend("Schluessel", row("liegid").ToString)
                        If Not secpol.AllowWrite Then
                            dt.Rows.RemoveAt(i)
                        End If
                    Next
                End If
            End If
            ' The placeholder "xxx"/"Bitte wählen..." goes in after filtering, so it is always
            ' first and selected by default. The save check and the Liegenschaft change handler
            ' treat it as "nothing chosen".
            Dim dr As DataRow = dt.NewRow()
            dr("Liegid") = "xxx"
            dr("name") = "Bitte wählen..."
            dt.Rows.InsertAt(dr, 0)
            cbLiegenschaft.DataSource = dt
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SMAnalgeEdit), "Fehler beim Laden der Liegenschaften " & vbNewLine & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lists objects labelled "bez - nutz" for the chosen property, or with no filter while the
    ''' placeholder is chosen. It always puts an "Alle" row with objid "0" first.
    ''' </summary>
    Private Sub LoadCBObjekt()
        Try
            cbObjekt.DisplayMember = "bez"
            cbObjekt.ValueMember = "objid"

            Dim comma As String = "select  objid,bez +' - ' + nutz as bez" & vbCrLf
            comma = comma & "from  t_liegenschaft lieg" & vbCrLf
            comma = comma & "left join T_OBJEKT obj on obj.LIEGID = lieg.LIEGID " & vbCrLf
            ' Only objects of exactly the selected property are listed.
            If cbLiegenschaft.SelectedValue <> "xxx" Then
                comma = comma & " where lieg.liegid = '" & Replace(cbLiegenschaft.SelectedValue & "", "'", "''") & "'"
            End If
            Dim dt As DataTable
            dt = m_datasource.RunQuery(comma)

            Dim dr As DataRow = dt.NewRow()
            dr("bez") = "Alle"
            dr("objid") = "0"
            dt.Rows.InsertAt(dr, 0)
            cbObjekt.DataSource = dt
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SMAnalgeEdit), "Fehler beim Laden der Objekte " & vbNewLine & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Manufacturers are companies of category 1 from the shared company query in the resources.
    ''' That query must accept an appended WHERE clause.
    ''' </summary>
    Private Sub LoadCBHersteller()
        Try
            m_datasource.OpenConnection()
            cbHersteller.DisplayMember = "Name"
            cbHersteller.ValueMember = "ID"
            cbHersteller.DataSource = m_datasource.RunQuery(My.Resources.sqlSMFirmenliste & " where kategorie=1")
            m_datasource.CloseConnection()
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Firmenliste", MsgBoxStyle.Information)
        Finally
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same company query as for manufacturers, limited to category 2.
    ''' </summary>
    Private Sub LoadCBLieferant()
        Try
            m_datasource.OpenConnection()
            cbLieferant.DisplayMember = "Name"
            cbLieferant.ValueMember = "ID"
            cbLieferant.DataSource = m_datasource.RunQuery(My.Resources.sqlSMFirmenliste & " where kategorie=2")
            m_datasource.CloseConnection()
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Firmenliste", MsgBoxStyle.Information)

        Finally
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the record with its property and object type; isnull labels a record without a
    ''' matching object "Alle". The object type is set first so the cascade reloads the properties
    ''' before lieg_id is selected, and the property before obj_id. If the id is not found, Rows(0)
    ''' throws and the error is logged.
    ''' </summary>
    Private Sub LoadAnlagendaten()
        Try
            Dim comma As String = "select  t_schlm_anlage.*,lieg.Wirtschaftskoerper,isnull(obj.bez,'Alle') as bez,lieg.objekttyp" & vbCrLf
            comma = comma & " from t_schlm_anlage" & vbCrLf
            comma = comma & "left join t_liegenschaft lieg on lieg.LIEGID = t_schlm_anlage.LIEG_ID" & vbCrLf
            comma = comma & "left join T_OBJEKT obj on obj.LIEGID = T_SCHLM_ANLAGE.LIEG_ID and obj.OBJID = T_SCHLM_ANLAGE.OBJ_ID" & vbCrLf
            comma = comma & " where t_schlm_anlage.id='" & m_SMAId & "'"
            Dim dt As DataTable = m_datasource.RunQuery(comma)

            ' The row is kept so that its Original version still holds the loaded values when the
            ' history step compares them.
            m_dr = dt.Rows(0)
            cbObjekttyp.SelectedValue = m_dr.Item("objekttyp").ToString
            cbLiegenschaft.SelectedValue = m_dr.Item("lieg_id")
            cbObjekt.SelectedValue = m_dr.Item("obj_id")   ' Objekt
            tbAnlageNr.Text = m_dr.Item("NR").ToString
            tbName.Text = m_dr.Item("NAME").ToString
            tbSausgabe.Text = m_dr.Item("text_aus").ToString
            tbSrueckgabe.Text = m_dr.Item("text_rueck").ToString
            tbSverlust.Text = m_dr.Item("text_verlust").ToString
            tbVerantwortlicher.Tag = m_dr.Item("PNR_Verantwortlicher").ToString
            ' The PNRs are turned into names for display only; the Tag keeps the raw PNRs that the
            ' update saves.
            Dim names As String = TORTERIO.BLL.FMCommon.GetIdentsFromPNRs(m_datasource, m_dr.Item("PNR_Verantwortlicher").ToString)
            tbVerantwortlicher.Text = names
            cbHersteller.SelectedValue = m_dr.Item("hersteller_id")
            cbLieferant.SelectedValue = m_dr.Item("Lieferanten_id")
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SMAnalgeEdit), "Fehler beim Laden der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Buttonevents"
    Private Sub cbObjekttyp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbObjekttyp.SelectedIndexChanged
        ' Any new object type rebuilds the property list, which cascades to the objects.
        LoadCBLiegenschaft()
    End Sub
    Private Sub cbLiegenschaft_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLiegenschaft.SelectedIndexChanged
        ' Objects are reloaded first; the object combo is enabled only while a real property, not
        ' the placeholder, is selected.
        LoadCBObjekt()
        If cbLiegenschaft.SelectedValue <> "xxx" Then
            cbObjekt.Enabled = True
        Else
            cbObjekt.Enabled = False
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' The control sits inside a host form, so closing means closing that parent.
        Me.ParentForm.Close()
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' DialogResult OK is set only after a successful save, so the caller can tell that data
        ' changed; on failure the form stays open.
        If SaveAnlage() Then
            Me.ParentForm.DialogResult = DialogResult.OK
            Me.ParentForm.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closes after a successful save without setting DialogResult OK; on failure it sets the Save
    ''' button's DialogResult to No and leaves the form open.
    ''' </summary>
    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        If SaveAnlage() Then
            Me.ParentForm.Close()
        Else
            cmdSave.DialogResult = DialogResult.No
        End If
    End Sub
#End Region
    Private Sub Berechtigungen()
        ' For group levels above 300 with read access, both branches disable the input panel and
        ' hide Save, whatever AllowWrite says. Levels up to 300 keep editing; LoadCBLiegenschaft
        ' filters the property list for levels 101 to 300.
        m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Schluessel")
        If CBool(m_SecPolicy.GroupLevel > 300) And (CBool(m_SecPolicy.AllowWrite = False) And CBool(m_SecPolicy.AllowRead = True)) Then

            ' Alles disablen
            TableLayoutPanel1.Enabled = False
            cmdSave.Visible = False

        ElseIf CBool(m_SecPolicy.GroupLevel > 300) And (CBool(m_SecPolicy.AllowWrite = True) And CBool(m_SecPolicy.AllowRead = True)) Then

            ' Alles disablen
            TableLayoutPanel1.Enabled = False
            cmdSave.Visible = False

        End If
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ' Opens this dialog's topic in the compiled help file through the plug-in manager.
        PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySm")
    End Sub

    Private Sub PersSelector_Click(sender As Object, e As EventArgs) Handles PersSelector.Click
        ' The selector starts with the PNRs already in the Tag. On OK the Tag takes the new PNRs
        ' and the text box the names; Cancel leaves both unchanged.
        Dim sel As New TORTERIO.BLL.Persons.PersonSelector(tbVerantwortlicher.Tag, 10, m_datasource, TORTERIO.BLL.Persons.PersonSelector.FormContent.Departments, TORTERIO.BLL.Persons.PersonSelector.FormInitialState.Collapsed, TORTERIO.BLL.Persons.PersonSelector.ExternalActions.Exit, Nothing)
        If sel.ShowSelector(Me) = DialogResult.OK Then
            tbVerantwortlicher.Tag = sel.PNRs
            tbVerantwortlicher.Text = sel.Names
        End If
    End Sub
End Class
