' Lets the user return, report lost or report defective the keys assigned to one person or company
' in one or more locking systems, and records each return in the history. The constructor fills
' the locking-system combo and loads the assignment tree for the starting system, and later
' changes of the combo reload that tree. Checked tree nodes feed a list of assignment IDs that
' persists across system switches. Saving can first show a confirmation form, then deletes each
' selected assignment and writes history records for the chosen return type.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports Microsoft.VisualBasic.CompilerServices
Imports TORTERIO.PlugInLib.PlugInManager

Public Class SMPersKeyRueck
    Private m_ds As TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_AktuellePnr As String
    Private m_AktuellePName As String
    Private m_AktuelleSAId As String
    ''' <summary>
    ''' Comma-joined assignment IDs selected for return, rebuilt on each save click; SaveRueckgabe
    ''' shows its success message only when this is non-empty.
    ''' </summary>
    Private m_AktuelleKnr As String = ""
    ''' <summary>
    ''' Maps an assignment ID to a count held as a string, built only from the checked nodes of the
    ''' tree currently shown.
    ''' </summary>
    Private m_AnzahlKey As New Dictionary(Of String, String)
    Private m_ISFirma As Boolean = False
    Private m_ShowAlleSA As Boolean = False
    ''' <summary>
    ''' Assignment IDs checked for return, kept in step with the tree by the AfterCheck handler and
    ''' kept across system switches.
    ''' </summary>
    Private m_ListKeyFuerAusgabe As New List(Of String)
    ''' <summary>
    ''' Locking-system IDs the user has viewed, starting with the constructor's system, without
    ''' duplicates.
    ''' </summary>
    Private m_ListSAIDFuerAusgabe As New List(Of String)

    Public Sub New(Datasource As TORTERIODataSource, SelectedPnr As String, AktuelleSAId As String, IsFirma As Boolean, ShowAlleSA As Boolean, SecPol As DRARALIOSecurityPolicy)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ds = Datasource
        m_AktuellePnr = SelectedPnr
        m_AktuelleSAId = AktuelleSAId
        m_ListSAIDFuerAusgabe.Add(m_AktuelleSAId)
        m_ISFirma = IsFirma
        m_SecPolicy = SecPol
        m_ShowAlleSA = ShowAlleSA

        ' The combo is filled and preselected before the SelectedIndexChanged handler is attached
        ' at the end of the constructor, so these selection changes do not trigger a second
        ' LoadDaten.
        LoadComboSA()

        ' Help lookups for this control use the namespace of SmMain's type.
        CType(hlp, TORTERIO.BLL.TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))
        LoadDaten()
        LoadBerechtigung()

        AddHandler cmbSA.SelectedIndexChanged, AddressOf cmbSA_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Shows the person or company name and rebuilds the tree with one node per assignment of
    ''' m_AktuellePnr in m_AktuelleSAId, keyed and tagged by the assignment id.
    ''' </summary>
    Private Sub LoadDaten()
        Try
            Dim sqlPers As String = "select ident from t_fms_person where (dvernr='0' or dvernr='1' or dvernr is null) and  pnr='" & Replace(CStr(m_AktuellePnr), "'", "''") & "'"
            Dim dtPers As DataTable = m_ds.RunQuery(sqlPers)
            ' With no matching person row, a company takes its name from FMFirmen, which needs
            ' m_AktuellePnr to convert to an integer; otherwise a fixed notice is shown instead of
            ' a name.
            If dtPers Is Nothing OrElse dtPers.Rows.Count = 0 Then
                If Me.m_ISFirma Then
                    m_AktuellePName = TORTERIO.BLL.FMFirmen.SelectFirma(m_ds, CInt(m_AktuellePnr))("Firma")
                Else
                    m_AktuellePName = "Person ist nicht mehr in der IPA Datenbank!"
                End If
            Else
                Dim drPers As DataRow = dtPers.Rows(0)
                ' Takes the first matching row and trims trailing spaces from its ident.
                m_AktuellePName = drPers!ident.ToString.TrimEnd(CType(" ", Char))
            End If
            Label4.Text = m_AktuellePName
            lbAngenommenVon2.Text = DRARALIOSecurityProvider.CurrentUser.Name
            Dim dtKey As DataTable = New DataTable
            sqlPers = ""
            ' A company is matched through firmenid, a person through personal_id; either way only
            ' assignments of the current locking system are listed.
            If Me.m_ISFirma Then
                sqlPers = "select id,personal_id,schluessel_nr,SCHLUESSEL_UNTERNR,firmenid,reservierung from t_schlm_zuweisung_personal where firmenid='" & Replace(CStr(Me.m_AktuellePnr), "'", "''") & "' and anlagen_id=" & CInt(m_AktuelleSAId)
            Else
                sqlPers = "select id,personal_id,schluessel_nr,SCHLUESSEL_UNTERNR,firmenid,reservierung from t_schlm_zuweisung_personal where personal_id='" & Replace(CStr(Me.m_AktuellePnr), "'", "''") & "' and anlagen_id=" & CInt(m_AktuelleSAId)
            End If
            dtKey = m_ds.RunQuery(sqlPers)
            TVPersKeyRueck.Nodes.Clear()
            For Each drKey As DataRow In dtKey.Rows
                ' Labels are "number - subnumber" when a sub-number exists, e.g. key 12 with sub
                ' 3, reserved, gives "12 - 3 (Reservierung)"; a null reservierung counts as not
                ' reserved.
                If Len(drKey!schluessel_unternr.ToString) > 0 Then
                    If Not IsDBNull(drKey!reservierung) AndAlso drKey!reservierung = True Then
                        TVPersKeyRueck.Nodes.Add(CStr(drKey!id), drKey!schluessel_nr & " - " & drKey!schluessel_unternr & " (Reservierung)").Tag = drKey!id
                    Else
                        TVPersKeyRueck.Nodes.Add(CStr(drKey!id), drKey!schluessel_nr & " - " & drKey!schluessel_unternr).Tag = drKey!id
                    End If
                Else
                    If Not IsDBNull(drKey!reservierung) AndAlso drKey!reservierung = True Then
                        TVPersKeyRueck.Nodes.Add(CStr(drKey!id), drKey!schluessel_nr & " (Reservierung)").Tag = drKey!id
                    Else
                        TVPersKeyRueck.Nodes.Add(CStr(drKey!id), CStr(drKey!schluessel_nr)).Tag = drKey!id
                    End If
                End If
            Next
            ' Re-checks nodes whose IDs were selected before a system switch; each check raises
            ' AfterCheck, which finds the ID already listed and adds no duplicate.
            If m_ListKeyFuerAusgabe.Count > 0 Then
                For Each node As TreeNode In TVPersKeyRueck.Nodes
                    If m_ListKeyFuerAusgabe.Contains(CStr(node.Tag)) Then
                        node.Checked = True
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Liste." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub LoadComboSA()
        Try
            Me.cmbSA = DBLayer.GetComboSA(m_ds, cmbSA, "", m_SecPolicy, "Schluessel", CStr(Me.m_AktuellePnr), False)

            ' Preselects the starting system; the value is compared as an integer.
            Me.cmbSA.SelectedValue = CInt(Me.m_AktuelleSAId)

        Catch ex As Exception
            LogHandler.ShowError(GetType(SMPersKeyRueck), "Fehler beim Befüllen der Auswahlbox(Schließanlagen) " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The combo can only be changed when ShowAlleSA was passed as True; either way it is reset to
    ''' the starting system.
    ''' </summary>
    Private Sub LoadBerechtigung()
        Try
            If m_ShowAlleSA Then
                cmbSA.Enabled = True
                cmbSA.SelectedValue = CInt(Me.m_AktuelleSAId)
            Else
                cmbSA.Enabled = False
                cmbSA.SelectedValue = CInt(Me.m_AktuelleSAId)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FKeysToPerson), "Fehler beim Laden der Berechtigung " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' For each selected assignment ID, reads its row, deletes the assignment, records a key issue
    ''' entry with an empty end date, then writes history for whichever return-type radio button is
    ''' checked. The loop stops at the first exception and the function returns False; otherwise it
    ''' returns True.
    ''' </summary>
    Public Function SaveRueckgabe(ByVal SAIDS As String)
        Try
            For Each Id As String In m_ListKeyFuerAusgabe
                Dim sql As String = "select * from T_SCHLM_ZUWEISUNG_PERSONAL where id=" & CInt(Id)
                Dim drSchlID As DataRow = m_ds.GetFirstRow(sql)
                ' The row is read before the deletion so its system, key number and sub-number
                ' stay available for the history calls below.
                DBLayer.DeletePerson(m_ds, Id, CInt(drSchlID!anlagen_id))
                Dim bisdatum As String = ""
                DBLayer.SavePMSchluesselausgabe(m_ds, CInt(drSchlID!anlagen_id), CStr(drSchlID!schluessel_nr), Me.m_AktuellePnr, bisdatum, CInt(Id))

                ' When no radio button is checked, neither history entry is written for this
                ' assignment.
                If radKeyNormal.Checked = True Then
                    DBLayer.InsertHistorie(m_AktuellePnr, lbAngenommenVon2.Text, m_ds, CStr(drSchlID!schluessel_nr), CStr(drSchlID!anlagen_id), "Rückgabe", DateTimePicker1.Value, ckBestaetigung.Checked, CInt(Id), "",
                                       tbAnmerkung.Text.ToString, "Anmerkungstext bei Schlüsselrückgabe(Person->alle Schlüssel) /Normal")
                    DBLayer.InsertHistorieErweitert(m_ds, CInt(drSchlID!anlagen_id), "Schlüssel", "Rückgabe/Normal", "", CStr(drSchlID!schluessel_nr), "", m_AktuellePnr)
                ElseIf radKeyVerlust.Checked = True Then
                    DBLayer.UpdateKeyVerluste(m_ds, CStr(drSchlID!schluessel_nr), CInt(drSchlID!anlagen_id))
                    DBLayer.InsertHistorie(m_AktuellePnr, lbAngenommenVon2.Text, m_ds, CStr(drSchlID!schluessel_nr), CStr(drSchlID!anlagen_id), "Verlust", DateTimePicker1.Value, ckBestaetigung.Checked, CInt(Id), "",
                                           tbAnmerkung.Text.ToString, "Anmerkungstext bei Schlüsselrückgabe(Person->alle Schlüssel) / Verlust")
                    DBLayer.InsertHistorieErweitert(m_ds, CInt(drSchlID!anlagen_id), "Schlüssel", "Rückgabe/Verlust", "", CStr(drSchlID!schluessel_nr), "", m_AktuellePnr)
                ElseIf radKeyDefekt.Checked = True Then
                    DBLayer.UpdateKeyDefekt(m_ds, CStr(drSchlID!schluessel_nr), CInt(drSchlID!anlagen_id))
                    DBLayer.InsertHistorie(m_AktuellePnr, lbAngenommenVon2.Text, m_ds, CStr(drSchlID!schluessel_nr), CStr(drSchlID!anlagen_id), "Defekt", DateTimePicker1.Value, ckBestaetigung.Checked, CInt(Id), "",
                                           tbAnmerkung.Text.ToString, "Anmerkungstext bei Schlüsselrückgabe(Person->alle Schlüssel) / Defekt")
                    DBLayer.InsertHistorieErweitert(m_ds, CInt(drSchlID!anlagen_id), "Schlüssel", "Rückgabe/Defekt", "", CStr(drSchlID!schluessel_nr), "", m_AktuellePnr)
                End If

                ' A non-null, non-empty sub-number is added to the extended history entry just
                ' written.
                If Not IsDBNull(drSchlID!SCHLUESSEL_UNTERNR) AndAlso drSchlID!SCHLUESSEL_UNTERNR <> String.Empty Then
                    DBLayer.UpdateHistorieErweitertUnterschluessel(m_ds, CInt(drSchlID!anlagen_id), CInt(Id), CStr(drSchlID!SCHLUESSEL_UNTERNR))
                End If
            Next
            If Me.m_AktuelleKnr <> "" Then
                MsgBox("Zuweisung wurde gelöscht", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Zuweisung", MsgBoxStyle.Critical)
            Return False
        End Try
        Return True
    End Function

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        ' The control is hosted in a parent form, and closing that form ends the dialog.
        Me.ParentForm.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        Try
            ' Each click builds the lists anew; a failed save leaves the form open for another click.
            m_AktuelleKnr = ""
            m_AnzahlKey.Clear()
            ' Counts checked nodes per tag; only the tree currently shown is counted, so
            ' selections from other systems do not appear in this map.
            For Each node As TreeNode In TVPersKeyRueck.Nodes
                If node.Checked Then
                    If m_AnzahlKey.ContainsKey(CStr(node.Tag)) Then
                        Dim anzahlKey As Integer = CInt(m_AnzahlKey.Item(CStr(node.Tag)))
                        m_AnzahlKey.Remove(CStr(node.Tag))
                        m_AnzahlKey.Add(CStr(node.Tag), CStr(anzahlKey + 1))
                    Else
                        m_AnzahlKey.Add(CStr(node.Tag), CStr(1))
                    End If
                End If
            Next
            ' Joins all selected IDs across systems, e.g. "12" and "15" become "12,15" after the
            ' trailing comma is trimmed.
            For Each aReturnKeyID As String In m_ListKeyFuerAusgabe
                m_AktuelleKnr += aReturnKeyID & ","
            Next
            m_AktuelleKnr = m_AktuelleKnr.TrimEnd(CType(",", Char))
            Dim SAIDs As String = ""
            If m_ListSAIDFuerAusgabe.Count > 0 Then
                For Each aSAID As String In m_ListSAIDFuerAusgabe
                    SAIDs += aSAID & ","
                Next
                SAIDs = SAIDs.TrimEnd(CType(",", Char))
            End If

            ' The confirmation is shown modally before anything is deleted, and only when at least
            ' one key is selected.
            If ckBestaetigung.Checked And m_AktuelleKnr <> "" Then
                Call BestaetigungDrucken(SAIDs)
            End If

            ' The hosting form closes only when every selected assignment was processed without an
            ' exception.
            If SaveRueckgabe(SAIDs) Then
                Me.ParentForm.Close()
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(SMPersKeyRueck), "Fehler bei der Rückgabe " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Chooses the confirmation title from the return-type radio button and shows it in a fixed
    ''' dialog owned by this control; with no radio button checked nothing is shown.
    ''' </summary>
    Private Sub BestaetigungDrucken(tSAID As String)
        If ckBestaetigung.Checked Then
            If radKeyNormal.Checked Then
                Dim bestaetigung As New Bestaetigung("Rückgabebestätigung Person", m_AktuellePnr, m_AktuelleKnr, m_ds, tSAID, DateTimePicker1.Value, m_AnzahlKey, m_AktuelleKnr, 0, Nothing, False, False)
                SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, bestaetigung, System.Windows.Forms.FormBorderStyle.FixedDialog).ShowDialog(Me)
            ElseIf radKeyVerlust.Checked Then
                Dim bestaetigung As New Bestaetigung("Verlustbestätigung Person", m_AktuellePnr, m_AktuelleKnr, m_ds, tSAID, DateTimePicker1.Value, m_AnzahlKey, m_AktuelleKnr, 0, Nothing, False, False)
                SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, bestaetigung, System.Windows.Forms.FormBorderStyle.FixedDialog).ShowDialog(Me)
            ElseIf radKeyDefekt.Checked Then
                Dim bestaetigung As New Bestaetigung("Rückgabebestätigung(Defekt) Person", m_AktuellePnr, m_AktuelleKnr, m_ds, tSAID, DateTimePicker1.Value, m_AnzahlKey, m_AktuelleKnr, 0, Nothing, False, False)
                SmMain.CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, bestaetigung, System.Windows.Forms.FormBorderStyle.FixedDialog).ShowDialog(Me)
            End If
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        Call ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyPersonal")
    End Sub
    ''' <summary>
    ''' Switches the current system, records it for the confirmation's system list and reloads the
    ''' tree; checked IDs from earlier systems stay in m_ListKeyFuerAusgabe.
    ''' </summary>
    Private Sub cmbSA_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            m_AktuelleSAId = CStr(cmbSA.SelectedValue)
            If Not m_ListSAIDFuerAusgabe.Contains(CStr(cmbSA.SelectedValue)) Then
                m_ListSAIDFuerAusgabe.Add(CStr(cmbSA.SelectedValue))
            End If
            LoadDaten()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMPersKeyRueck), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps m_ListKeyFuerAusgabe equal to the set of checked node tags: an unchecked listed tag is
    ''' removed, a checked unlisted tag is added, and any other case changes nothing.
    ''' </summary>
    Private Sub TVPersKeyRueck_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles TVPersKeyRueck.AfterCheck
        If m_ListKeyFuerAusgabe.Contains(CStr(e.Node.Tag)) Then
            If e.Node.Checked = False Then
                m_ListKeyFuerAusgabe.Remove(CStr(e.Node.Tag))
            End If
        Else
            If e.Node.Checked = True Then
                m_ListKeyFuerAusgabe.Add(CStr(e.Node.Tag))
            End If

        End If
    End Sub
End Class
