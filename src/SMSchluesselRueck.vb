' Takes a key back from the people or companies it is assigned to under one anlagen_id, and
' records the return as normal, lost or damaged. The constructor stores the data source, the key
' row id and the SA id. The Load handler resolves the key number and fills the tree with one
' checkable node per assignment. On save, confirmation slips may be shown first, one per checked
' assignment. Then each checked node's assignment is read, deleted, recorded as a handover and
' written to the history. A lost or damaged return also raises the key's counter.
Imports System.Data.Common

Public Class SMSchluesselRueck
    Private m_datasource As TORTERIO.XMLStructure.TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_AktuelleKAutoId As String
    Private m_AktuelleKNr As String
    ''' <summary>
    ''' The key number already wrapped by SqlLiteral, so the confirmation slips receive it quoted
    ''' and ready for SQL.
    ''' </summary>
    Private m_AktuelleKNr_fuer_ausdrucken As String
    Private m_AktuelleSAId As String
    ''' <summary>
    ''' Maps each checked node's Tag to how many checked nodes carry it; it is rebuilt on every
    ''' BestaetigungDrucken call and handed to every slip.
    ''' </summary>
    Private m_AnzahlKey As New Dictionary(Of String, String)

    ''' <summary>
    ''' SelectedKautoId is the id of a t_schlm_schluessel row, not the key number; the key number is
    ''' looked up in the Load handler. AktuelleSAId must convert with CInt, because every query
    ''' casts it that way.
    ''' </summary>
    Public Sub New(ByVal Datasource As TORTERIO.XMLStructure.TORTERIODataSource, ByVal SelectedKautoId As String, ByVal AktuelleSAId As String)
        InitializeComponent()
        m_datasource = Datasource
        m_AktuelleKAutoId = SelectedKautoId
        m_AktuelleSAId = AktuelleSAId
        CType(hlp, TORTERIO.BLL.TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))   'Hilfenamespace bestimmen und initialisieren
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub SMSchluesselRueck_Onload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Rows(0) throws when no key row has this id; the Catch below turns that into a
            ' message and leaves the tree empty.
            Dim AktuelleZeile As DataRow = m_datasource.RunQuery("select schluessel_nr from t_schlm_schluessel where id=" & SqlLiteral(m_AktuelleKAutoId)).Rows(0)
            m_AktuelleKNr = AktuelleZeile.Item("schluessel_nr")
            ' The quoted form is computed once here and reused by the slips, so m_AktuelleKNr must
            ' not change after loading.
            m_AktuelleKNr_fuer_ausdrucken = SqlLiteral(m_AktuelleKNr)
            Label4.Text = m_AktuelleKNr
            Dim KeyPersonDaten As New DataTable
            Dim sqlstring_Personen As String

            ' All assignments of this key number under the current anlagen_id are listed. The
            ' person join only matches b rows whose dvernr is 0, 1 or null, so other person rows
            ' do not add results. Distinct removes rows repeated by the joins.
            sqlstring_Personen = "select distinct ident,a.personal_id as pnr,id,a.SCHLUESSEL_UNTERNR,firma.Firma,a.firmenid,a.reservierung" & vbCrLf
            sqlstring_Personen &= "  from t_schlm_zuweisung_personal a" & vbCrLf
            sqlstring_Personen &= " left join t_fms_person b on a.personal_id = b.pnr and (b.dvernr = 0 or b.dvernr = 1 or b.dvernr is null )" & vbCrLf
            sqlstring_Personen &= " left join T_FIRMENVERWALTUNG firma on firma.AutoId = a.firmenid" & vbCrLf
            sqlstring_Personen &= " where a.schluessel_nr=" & SqlLiteral(m_AktuelleKNr) & " and a.anlagen_id =" & CInt(m_AktuelleSAId)

            KeyPersonDaten = m_datasource.RunQuery(sqlstring_Personen)

            ' Node Name and Tag are both the assignment id, which DeletePerson, the history and
            ' the slips use.
            For Each AktuellePerson As DataRow In KeyPersonDaten.Rows
                ' A row without ident is labelled by its company name when firmenid is positive.
                ' Otherwise it gets the text that the person is no longer in the database.
                ' Reserved assignments add " (Reservierung)" in every branch.
                If IsDBNull(AktuellePerson.Item("ident")) Then
                    If Not IsDBNull(AktuellePerson.Item("firmenid")) AndAlso AktuellePerson.Item("FirmenID") > 0 Then
                        If Not IsDBNull(AktuellePerson.Item("reservierung")) AndAlso AktuellePerson.Item("reservierung") = True Then
                            TVKeyRueckgabe.Nodes.Add(AktuellePerson.Item("id"), AktuellePerson.Item("firma") & " (Reservierung)").Tag = AktuellePerson.Item("id")
                        Else
                            TVKeyRueckgabe.Nodes.Add(AktuellePerson.Item("id"), AktuellePerson.Item("firma")).Tag = AktuellePerson.Item("id")
                        End If
                    Else
                        If Not IsDBNull(AktuellePerson.Item("reservierung")) AndAlso AktuellePerson.Item("reservierung") = True Then
                            TVKeyRueckgabe.Nodes.Add(AktuellePerson.Item("id"), "Person ist nicht mehr in der IPA-Datenbank  (Reservierung)").Tag = AktuellePerson.Item("id")
                        Else
                            TVKeyRueckgabe.Nodes.Add(AktuellePerson.Item("id"), "Person ist nicht mehr in der IPA-Datenbank").Tag = AktuellePerson.Item("id")
                        End If
                    End If
                Else
                    ' With a sub number the label reads, for example, ident M12 and sub number 3
                    ' giving "M12 - 3"; with reservierung set it becomes "M12 - 3 (Reservierung)".
                    If Len(AktuellePerson.Item("schluessel_unternr").ToString) > 0 Then
                        If Not IsDBNull(AktuellePerson.Item("reservierung")) AndAlso AktuellePerson.Item("reservierung") = True Then
                            TVKeyRueckgabe.Nodes.Add(AktuellePerson.Item("id"), AktuellePerson.Item("ident").ToString & " - " & AktuellePerson.Item("schluessel_unternr").ToString & " (Reservierung)").Tag = AktuellePerson.Item("id")
                        Else
                            TVKeyRueckgabe.Nodes.Add(AktuellePerson.Item("id"), AktuellePerson.Item("ident").ToString & " - " & AktuellePerson.Item("schluessel_unternr").ToString).Tag = AktuellePerson.Item("id")
                        End If

                    Else
                        If Not IsDBNull(AktuellePerson.Item("reservierung")) AndAlso AktuellePerson.Item("reservierung") = True Then
                            TVKeyRueckgabe.Nodes.Add(AktuellePerson.Item("id"), AktuellePerson.Item("ident").ToString & " (Reservierung)").Tag = AktuellePerson.Item("id")
                        Else
                            TVKeyRueckgabe.Nodes.Add(AktuellePerson.Item("id"), AktuellePerson.Item("ident").ToString).Tag = AktuellePerson.Item("id")
                        End If

                    End If
                End If
            Next
            ' With no assignments there is nothing to return, so saving is blocked.
            If KeyPersonDaten.Rows.Count = 0 Then
                cmdSave.Enabled = False
            End If
            ' This label is passed to InsertHistorie as the person who received the key.
            lbAngenommenVon.Text = DRARALIOSecurityProvider.CurrentUser.Name
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Liste", vbCritical)
        End Try

    End Sub
    ''' <summary>
    ''' Returns False only when an exception reaches this Catch. The Update subs show their own
    ''' messages and do not stop the loop. DeletePerson passes its error on, which stops the loop.
    ''' Each step commits on its own, so nodes
    ''' handled before a failure stay saved.
    ''' </summary>
    Public Function SaveRueckgabe()
        Try
            ' Only checked nodes are processed, in tree order; unchecked assignments are left
            ' untouched.
            For Each SingleNode As System.Windows.Forms.TreeNode In TVKeyRueckgabe.Nodes
                If SingleNode.Checked Then

                    Dim sqlbuilder_zuweisung As String
                    ' For a company assignment the company id comes back in the personal_id
                    ' column, so the later calls get the company id or the personal id through the
                    ' same field. The node Name is inserted unquoted, so it must be a numeric
                    ' assignment id.
                    sqlbuilder_zuweisung = "select   isnull(convert(nvarchar(50),firmenid),convert(nvarchar(50)," & _
                 "personal_id)) as personal_id,SCHLUESSEL_UNTERNR,ANLAGEN_ID " & _
                 " from T_SCHLM_ZUWEISUNG_PERSONAL " & _
                 " where id=" & SingleNode.Name

                    ' The assignment must be read before DeletePerson removes it, because
                    ' personal_id, sub number and anlagen_id are all taken from this row
                    ' afterwards.
                    Dim pnr As System.Data.DataTable = m_datasource.RunQuery(sqlbuilder_zuweisung)
                    'SCHLÜSSEL ZURÜCKGEBEN
                    DeletePerson(SingleNode.Name)

                    Dim iSAId As Integer
                    Dim iPNr As Integer
                    Dim AuditTxt As String
                    Dim HistorieAktion As String

                    iSAId = CInt(m_AktuelleSAId)
                    AuditTxt = ""

                    '1.SAVE STEP IN TABLES---------------------------------------------------------------

                    DBLayer.SavePMSchluesselausgabe(m_datasource, iSAId, m_AktuelleKNr, pnr.Rows(0).Item("Personal_ID"), AuditTxt, SingleNode.Tag)
                    ' Exactly one history branch runs per node, chosen by the radio buttons. If
                    ' none is checked, the handover is still saved but no history rows are
                    ' written.
                    If radKeyNormal.Checked Then
                        'KEY RÜCKGABE Normal
                        DBLayer.InsertHistorie(pnr.Rows(0).Item("personal_id"), lbAngenommenVon.Text, m_datasource, m_AktuelleKNr, m_AktuelleSAId, "Rückgabe", DateTimePicker1.Value, ckBestaetigung.Checked, SingleNode.Tag, "", tbAnmerkung.Text.ToString, "Anmerkung bei Schlüsselrückgabe(normal)")
                        DBLayer.InsertHistorieErweitert(m_datasource, m_AktuelleSAId, "Schlüssel", "Rückgabe/Normal", "", m_AktuelleKNr, "", pnr.Rows(0).Item("personal_id"))
                    ElseIf radKeyVerlust.Checked Then
                        ' The loss counter is raised before the history row is written. A failure
                        ' there only shows a message, so the history is still written.
                        UpdateKeyVerlust(m_AktuelleKNr)
                        'Key RÜCKGABE verlust
                        'VERLUST +1 in t_schlm_iddaten
                        DBLayer.InsertHistorie(pnr.Rows(0).Item("personal_id"), lbAngenommenVon.Text, m_datasource, m_AktuelleKNr, m_AktuelleSAId, "Verlust", DateTimePicker1.Value, ckBestaetigung.Checked, SingleNode.Tag, "", tbAnmerkung.Text.ToString, "Anmerkung bei Schlüsselrückgabe(Verlust)")
                        DBLayer.InsertHistorieErweitert(m_datasource, m_AktuelleSAId, "Schlüssel", "Rückgabe/Verlust", "", m_AktuelleKNr, "", pnr.Rows(0).Item("personal_id"))
                    ElseIf radKeyDefekt.Checked Then
                        'key Rückgabe defekt
                        UpdateKeyDefekt(m_AktuelleKNr)

                        DBLayer.InsertHistorie(pnr.Rows(0).Item("personal_id"), lbAngenommenVon.Text, m_datasource, m_AktuelleKNr, m_AktuelleSAId, "Defekt", DateTimePicker1.Value, ckBestaetigung.Checked, SingleNode.Tag, "", tbAnmerkung.Text.ToString, "Anmerkung bei Schlüsselrückgabe(Defekt)")
                        DBLayer.InsertHistorieErweitert(m_datasource, m_AktuelleSAId, "Schlüssel", "Rückgabe/Defekt", "", m_AktuelleKNr, "", pnr.Rows(0).Item("personal_id"))

                    End If
                    ' The extended history is only updated with a sub number when the assignment
                    ' had a non-empty one.
                    If Not IsDBNull(pnr.Rows(0).Item("SCHLUESSEL_UNTERNR")) AndAlso pnr.Rows(0).Item("SCHLUESSEL_UNTERNR") <> String.Empty Then
                        If True Then
                            Dim newPnr As DataRow = pnr.Rows(0)
                            DBLayer.UpdateHistorieErweitertUnterschluessel(m_datasource, newPnr.Item("anlagen_id"), SingleNode.Tag, newPnr.Item("SCHLUESSEL_UNTERNR"))
                        End If

                    End If
                End If

            Next
        Catch ex As Exception
            ' Reached when DeletePerson rethrows or any other step throws; nodes handled before
            ' the failure stay saved.
            MsgBox("Fehler beim Löschen der Zuweisung", vbCritical)
            Return False
        Finally
            ' Closing in Finally releases the connection whether the loop finished or failed.
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Raises schl_verlust by one for every row with this key number under the current anlagen_id.
    ''' Errors only show a message and are not passed on to SaveRueckgabe.
    ''' </summary>
    Private Sub UpdateKeyVerlust(ByVal schluessel_nr As String)
        Try
            m_datasource.OpenConnection()
            Dim verlust As Integer

            ' Max is taken across all matching rows, so several rows with different counts all end
            ' up at the highest value plus one.
            Dim AktuelleZeile As DataRow = m_datasource.RunQuery("select max(schl_verlust) as verlust from t_schlm_schluessel where schluessel_nr=" & SqlLiteral(schluessel_nr) & " and anlagen_id=" & CInt(m_AktuelleSAId)).Rows(0)

            ' No count yet (null) starts at 1; a current maximum of 2 becomes 3.
            If AktuelleZeile.Item("verlust") Is DBNull.Value Then
                verlust = 1
            Else
                verlust = AktuelleZeile.Item("verlust") + 1
            End If

            ' The transaction covers only the update; the read above runs outside it.
            Dim tr As DbTransaction = m_datasource.Connection.BeginTransaction

            Dim dbCommandoUpdate As DbCommand = m_datasource.Connection.CreateCommand()

            ' The new value is written to all matching rows, not just one.
            Dim sqlstring_update_verlust As String = "update t_schlm_schluessel set schl_verlust=" & verlust & " where anlagen_id=" & CInt(m_AktuelleSAId) & " and schluessel_nr=" & SqlLiteral(schluessel_nr)
            dbCommandoUpdate.CommandText = sqlstring_update_verlust
            dbCommandoUpdate.Transaction = tr
            dbCommandoUpdate.ExecuteNonQuery()
            tr.Commit()
            dbCommandoUpdate.Dispose()
            dbCommandoUpdate = Nothing
            m_datasource.CloseConnection()
        Catch ex As Exception
            MsgBox("Fehler beim Update der Schlüsseltabelle(Verlust)", MsgBoxStyle.Information + vbOKCancel)
        Finally
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Works the same way as UpdateKeyVerlust, but on schl_defekt; a null count becomes 1, and a
    ''' maximum of 4 becomes 5.
    ''' </summary>
    Private Sub UpdateKeyDefekt(ByVal schluessel_nr As String)
        Try
            m_datasource.OpenConnection()
            Dim defekt As Integer

            Dim AktuelleZeile As DataRow = m_datasource.RunQuery("select max(schl_defekt) as defekt from t_schlm_schluessel where schluessel_nr=" & SqlLiteral(schluessel_nr) & " and anlagen_id=" & CInt(m_AktuelleSAId)).Rows(0)

            If AktuelleZeile.Item("defekt") Is DBNull.Value Then
                defekt = 1
            Else
                defekt = AktuelleZeile.Item("defekt") + 1
            End If

            Dim tr As DbTransaction = m_datasource.Connection.BeginTransaction

            Dim dbCommandoUpdate As DbCommand = m_datasource.Connection.CreateCommand()

            Dim sqlstring_update_defekt As String = "update t_schlm_schluessel set schl_defekt=" & defekt & " where anlagen_id=" & CInt(m_AktuelleSAId) & " and schluessel_nr=" & SqlLiteral(schluessel_nr)
            dbCommandoUpdate.CommandText = sqlstring_update_defekt
            dbCommandoUpdate.Transaction = tr
            dbCommandoUpdate.ExecuteNonQuery()
            tr.Commit()
            dbCommandoUpdate.Dispose()
            dbCommandoUpdate = Nothing
            m_datasource.CloseConnection()
        Catch ex As Exception
            MsgBox("Fehler beim Update der Schlüsseltabelle(Defekt)", MsgBoxStyle.Critical + vbOKCancel)
        Finally
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Removes one assignment in its own transaction, so it is committed before the handover and
    ''' history are written.
    ''' </summary>
    Private Sub DeletePerson(ByVal id As String)
        Try
            m_datasource.OpenConnection()

            Dim tr As DbTransaction = m_datasource.Connection.BeginTransaction
            Dim dbCommandoupdSAufPerson As DbCommand = m_datasource.Connection.CreateCommand()

            ' The anlagen_id condition keeps an id from deleting an assignment under another
            ' anlagen_id. id is inserted unquoted and must be numeric.
            Dim sqlOfupdSAufPerson As String = "delete from t_schlm_zuweisung_personal where anlagen_id=" & CInt(m_AktuelleSAId) & " and id=" & id

            dbCommandoupdSAufPerson.CommandText = sqlOfupdSAufPerson
            dbCommandoupdSAufPerson.Transaction = tr

            dbCommandoupdSAufPerson.ExecuteNonQuery()
            tr.Commit()

            dbCommandoupdSAufPerson.Dispose()

            m_datasource.CloseConnection()

        Catch ex As Exception
            ' Rethrowing lets SaveRueckgabe stop the loop and return False.
            Throw
        Finally
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closes the hosting form without saving; the control does not close itself.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.ParentForm.Close()
    End Sub
    ''' <summary>
    ''' Slips are shown before SaveRueckgabe deletes the assignments. The form is closed only when
    ''' saving returns True, so after an error the user stays on the screen.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' An empty key number means loading failed, so no slip is shown.
        If ckBestaetigung.Checked = True And m_AktuelleKNr <> "" Then
            BestaetigungDrucken()
        End If

        If SaveRueckgabe() Then
            Me.ParentForm.Close()
        End If
    End Sub
    ''' <summary>
    ''' Collects the distinct Tags of the checked nodes into a comma-separated list of quoted
    ''' values. It then opens one modal slip per Tag, titled after the chosen return type.
    ''' </summary>
    Private Sub BestaetigungDrucken()
        If ckBestaetigung.Checked Then
            Dim anzahl_key As String = ""
            ' The count map is emptied first, so repeated saves do not carry counts over.
            m_AnzahlKey.Clear()
            For Each SingleNode As System.Windows.Forms.TreeNode In TVKeyRueckgabe.Nodes
                If SingleNode.Checked Then
                    If SingleNode.Tag Is Nothing Then
                        'hier nix anhängen 
                    ElseIf anzahl_key.Contains("'" & SingleNode.Tag.ToString & "'") Then
                        'hier wird nix angehängt weil doppelt...
                    Else
                        ' For checked Tags 17 and 23 the list grows to "'17','23',"; a second node
                        ' with Tag 17 is skipped because "'17'" is already contained.
                        anzahl_key = anzahl_key & "'" & SingleNode.Tag & "',"
                    End If
                    If SingleNode.Checked Then
                        ' Counts are stored as strings and converted back when incremented. A Tag
                        ' seen twice goes from 1 to 2 by removing the entry and adding it again.
                        If m_AnzahlKey.ContainsKey(SingleNode.Tag) Then
                            Dim anzahl As Integer = m_AnzahlKey.Item(SingleNode.Tag)
                            m_AnzahlKey.Remove(SingleNode.Tag)
                            m_AnzahlKey.Add(SingleNode.Tag, anzahl + 1)
                        Else
                            m_AnzahlKey.Add(SingleNode.Tag, 1)
                        End If
                    End If
                End If
            Next
            ' Only the trailing comma is removed, giving "'17','23'".
            anzahl_key = anzahl_key.Trim(","c)


            If anzahl_key <> String.Empty Then
                ' Each split part keeps its quotes, so every slip receives a quoted assignment id,
                ' for example "'17'".
                Dim quotedTags As String() = anzahl_key.Split(New [Char]() {","c})
                For Each aktueller_key As String In quotedTags
                    ' Each slip waits modally for the user before the next one opens. With none of
                    ' the radio buttons checked, no slip appears.
                    If radKeyNormal.Checked = True Then
                        '-------------------NORMALE RÜCKGABE
                        Dim form As New Bestaetigung("Rückgabebestätigung", aktueller_key, m_AktuelleKNr_fuer_ausdrucken, m_datasource, m_AktuelleSAId, DateTimePicker1.Value, m_AnzahlKey, m_AktuelleKNr_fuer_ausdrucken, 0, Nothing, False, False)
                        Dim neweingabeForm = SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, form, FormBorderStyle.Sizable)

                        neweingabeForm.ShowDialog(Me)
                    ElseIf radKeyVerlust.Checked = True Then
                        '-------------------Verlust
                        Dim form As New Bestaetigung("Verlustbestätigung", aktueller_key, m_AktuelleKNr_fuer_ausdrucken, m_datasource, m_AktuelleSAId, DateTimePicker1.Value, m_AnzahlKey, m_AktuelleKNr_fuer_ausdrucken, 0, Nothing, False, False)
                        Dim neweingabeForm = SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, form, FormBorderStyle.Sizable)

                        neweingabeForm.ShowDialog(Me)
                    ElseIf radKeyDefekt.Checked = True Then
                        Dim form As New Bestaetigung("Rückgabebestätigung(Defekt)", aktueller_key, m_AktuelleKNr_fuer_ausdrucken, m_datasource, m_AktuelleSAId, DateTimePicker1.Value, m_AnzahlKey, m_AktuelleKNr_fuer_ausdrucken, 0, Nothing, False, False)
                        Dim neweingabeForm = SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, form, FormBorderStyle.Sizable)

                        neweingabeForm.ShowDialog(Me)
                    End If
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Wraps a string in single quotes and doubles embedded quotes, so O'Neil becomes 'O''Neil';
    ''' Nothing becomes ''.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As String) As String
        Return "'" & If(value, String.Empty).Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Opens the help page for key editing from the compiled help file.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        TORTERIO.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyEdit")
    End Sub
End Class
