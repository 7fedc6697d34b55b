Imports System
Imports System.IO.Directory
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading
Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.Win.Enumerations
Imports TORTERIO.Modulkommunikation
Partial Public Class SmMain
    Inherits AbstractPlugInUC
    ''' <summary>
    ''' Handles clicks in the key grid and the company grid of the locking-system view, along with
    ''' their context menus. Each cell click is dispatched by column name to one action: an edit,
    ''' assignment or report dialog, or a set of checks followed by a delete or update. After a
    ''' dialog returns OK, the affected lists are refilled, and key changes are published with
    ''' PublishIntern for the locking system selected in cbSchliessanlage, using m_PublishMaxAnzahl.
    ''' The two grid handlers, DelFirma and LoadFirma close m_datasource's connection in a Finally
    ''' block. Icon handles taken with GetHicon are released with DestroyIcon once their modal
    ''' dialog has closed.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean
#Region "dgSchluessel_*"
    ''' <summary>
    ''' Records the clicked key's number, id and scroll position in fields before the dispatch, so
    ''' these are set for every column clicked. Any exception is shown as a key-processing error,
    ''' and the connection is closed at the end whichever branch ran.
    ''' </summary>
    Private Sub dgSchluessel_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgSchluessel.CellContentClick
        Try
            ' Clicks on a header cell give an index of -1, and there is no data row to act on.
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
                Exit Sub
            End If
            Dim tRow As DataGridViewRow = dgSchluessel.Rows.Item(e.RowIndex)
            ' The number is wrapped in single quotes, so key A1 is stored as 'A1'.
            m_SelKey = "'" & tRow.Cells("colKeyNr").Value & "'"
            Dim KeyNr As String = tRow.Cells("colKeyNr").Value.ToString
            m_LastSelected_Id_Key = tRow.Cells(colKAutoId.Name).Value
            ' The first row shown in the scrolled grid is remembered together with the selected
            ' id.
            m_FirstVisibleRowIndex_Key = dgSchluessel.FirstDisplayedScrollingRowIndex
            Select Case dgSchluessel.Columns(e.ColumnIndex).Name
                Case colKeyName.Name
                    ' Opens the key editor in edit mode for this row's id. Only an OK result
                    ' refills the key list and publishes the change.
                    Dim fKEdit As New SMSchluesselEdit(m_datasource, ModeEnum.Bearbeiten, tRow.Cells("colKAutoId").Value.ToString, cbSchliessanlage.SelectedValue)
                    Dim fKEditForm = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, fKEdit, FormBorderStyle.FixedDialog)
                    If fKEditForm.ShowDialog(Me) = DialogResult.OK Then
                        FillSMSchluesselliste()
                        m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)
                    End If
                Case colKeyEdit.Name
                    ' Other windows are closed before the assignment display opens. Its SetTuerID
                    ' event is routed to ZoomToRKVID. The window is shown without blocking and is
                    ' kept in m_FormKeyAnzeige.
                    SchliessenFenster()
                    m_UnterscheidungZoom = "Key"
                    Dim fAnzeige As New SMKeyAnzeige(m_datasource, tRow.Cells("colKeyNr").Value.ToString, cbSchliessanlage.SelectedValue)
                    m_FormKeyAnzeige = fAnzeige
                    m_FormKeyAnzeige.Text = "Zuweisungen anzeigen..."
                    AddHandler m_FormKeyAnzeige.SetTuerID, AddressOf ZoomToRKVID
                    m_FormKeyAnzeige.Show()
                Case colKeyPerZuweisen.Name
                    Try
                        ' Counts the people this key number is assigned to in the selected locking
                        ' system.
                        Dim tablAnlage As DataRow = m_datasource.RunQuery("select count(schluessel_nr) as cnt from t_schlm_zuweisung_personal where schluessel_nr='" & tRow.Cells("colKeyNr").Value.ToString.Replace("'", "''") & "' and anlagen_id=" & cbSchliessanlage.SelectedValue).Rows(0)
                        Dim tablKey As DataRow = m_datasource.RunQuery("select schl_anzahl,schl_defekt,schl_verlust from t_schlm_schluessel where id=" & tRow.Cells("colKAutoId").Value.ToString & " and anlagen_id=" & cbSchliessanlage.SelectedValue).Rows(0)
                        Dim iMaxAnzahl As Integer
                        Dim iDefekt As Integer
                        Dim iVerlust As Integer
                        ' A NULL loss or defect count is treated as 0.
                        If IsDBNull(tablKey("schl_verlust")) Then
                            iVerlust = 0
                        Else
                            iVerlust = tablKey("schl_verlust")
                        End If
                        If IsDBNull(tablKey("schl_defekt")) Then
                            iDefekt = 0
                        Else
                            iDefekt = tablKey("schl_defekt")
                        End If
                        ' Assignment is blocked once assigned + defective + lost reaches the
                        ' stock. Example: stock 5 with 3 assigned, 1 defective and 1 lost gives 5
                        ' >= 5, so it is blocked. With nothing lost, 4 < 5 and the dialog opens.
                        ' Exit Sub still runs the outer Finally.
                        If CLng(tablAnlage("cnt")) + iDefekt + iVerlust >= CLng(tablKey("schl_anzahl")) Then
                            MsgBox("Es wurden bereits alle Schlüssel vergeben", MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                        ' On OK, the key and person lists are both refilled, because an assignment
                        ' changes both.
                        Dim fKeyPerson = New SMSchluesselPerson(m_datasource, tRow.Cells("colKAutoId").Value.ToString, cbSchliessanlage.SelectedValue, tRow.Cells("colKeyFrei").Value)
                        Dim fKeyPersonForm = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, fKeyPerson, FormBorderStyle.FixedDialog)
                        If fKeyPersonForm.ShowDialog(Me) = DialogResult.OK Then
                            FillSMSchluesselliste()
                            FillSMPersonenliste()
                            m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)
                        End If
                    Catch ex As Exception
                        MsgBox("Fehler bei der Schlüsselzuweisung! " & ex.Message, MsgBoxStyle.Critical)
                    End Try
                Case colKeyRueckgabe.Name
                    Dim fKeyRueck = New SMSchluesselRueck(m_datasource, tRow.Cells("colKAutoId").Value.ToString, cbSchliessanlage.SelectedValue)
                    Dim fKeyRueckForm = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, fKeyRueck, FormBorderStyle.FixedDialog)
                    If fKeyRueckForm.ShowDialog(Me) = DialogResult.OK Then
                        FillSMSchluesselliste()
                        FillSMPersonenliste()
                        m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)
                    End If
                Case colKeySperrtWo.Name
                    Dim fKeySperrtWo = New SMKeySperrtWo(m_datasource, tRow.Cells("colKeyNr").Value.ToString, cbSchliessanlage.SelectedValue)
                    Dim fKeySperrtWoForm = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, fKeySperrtWo, FormBorderStyle.FixedDialog)
                    If fKeySperrtWoForm.ShowDialog(Me) = DialogResult.OK Then
                        FillSMZylinderliste()
                        m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)
                    End If
                Case colKeyVerlust.Name
                    ' The action is refused only when all three hold: group level above 300, no
                    ' write right and read right granted. With And, every operand is evaluated.
                    Dim SecPolRoot As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy(Me.ProvidedName)
                    If SecPolRoot.GroupLevel > 300 And SecPolRoot.AllowWrite = False And SecPolRoot.AllowRead = True Then
                        MsgBox("Sie haben keine Berechtigung für diesen Vorgang", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                    ' Only a key with a non-NULL, non-zero loss count can be reported found.
                    ' Otherwise the click does nothing.
                    If Not IsDBNull(tRow.Cells("colKeyVerlust").Value) Then
                        If tRow.Cells("colKeyVerlust").Value <> 0 Then
                            If MsgBox("Wurde der Schlüssel wirklich gefunden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                Try
                                    ' The loss count is lowered by 1 through a subquery that reads
                                    ' the current value. Both the subquery and the update match on
                                    ' key number and locking system, not on the row id.
                                    Dim strSQL As String = "update t_schlm_schluessel set schl_verlust = (select schl_verlust-1 from t_schlm_schluessel where schluessel_nr ='" & tRow.Cells("colKeyNr").Value.ToString.Replace("'", "''") & "' and anlagen_id=" & cbSchliessanlage.SelectedValue & ") where schluessel_nr ='" & tRow.Cells("colKeyNr").Value.ToString.Replace("'", "''") & "' and anlagen_id=" & cbSchliessanlage.SelectedValue
                                    m_datasource.ExcecuteNonQuery(strSQL)
                                    ' Both history entries are written only after the update has
                                    ' succeeded. A failure jumps to the Catch and skips them.
                                    InsertHistorie("", "", m_datasource, tRow.Cells("colKeyNr").Value.ToString, cbSchliessanlage.SelectedValue, "", Now(), False, tRow.Cells("colKAutoId").Value.ToString, "", "Schlüssel wurde wiedergefunden", "Schlüssel wiedergefunden")
                                    InsertHistorieErweitert(m_datasource, cbSchliessanlage.SelectedValue, "Schlüssel", "Wiedergefunden", "", tRow.Cells("colKeyNR").Value.ToString, "", "")
                                    Dim fReport As New ReportKeyGefunden(tRow.Cells("colKeyNr").Value.ToString, cbSchliessanlage.Text)
                                    Dim iWidth As Integer = fReport.Width - fReport.DisplayRectangle.Width
                                    Dim iHeight As Integer = fReport.Height - fReport.DisplayRectangle.Height
                                    fReport.Text = "Schlüssel wiedergefunden..."
                                    fReport.Dock = DockStyle.Fill
                                    ' The handle from GetHicon is freed only after the modal
                                    ' report has closed, because the form's icon uses that handle.
                                    Dim hReportIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
                                    fReport.Icon = Icon.FromHandle(hReportIcon)
                                    fReport.ShowDialog()
                                    DestroyIcon(hReportIcon)
                                    FillSMSchluesselliste()
                                Catch ex As Exception
                                    ' This inner Finally closes the connection, and the outer
                                    ' Finally closes it again.
                                    MsgBox("Fehler bei Schlüssel wiedergefunden! " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                                Finally
                                    If Not m_datasource Is Nothing Then
                                        Me.m_datasource.CloseConnection()
                                    End If
                                End Try
                            End If
                        End If
                    End If
                Case colKeyDel.Name
                    Dim strKeyNr As String = tRow.Cells("colKeyNr").Value.ToString
                    ' Deletion is refused while a cylinder assignment exists, then while a person
                    ' assignment exists, checked in that order. Only with neither, and a Yes
                    ' answer, is DelSchluessel called. The row is removed and the list refilled
                    ' only when it returns True.
                    If m_datasource.RunQuery("select schluessel_nr from t_schlm_zuweisung_zylinder where schluessel_nr='" & strKeyNr.Replace("'", "''") & "' and anlagen_id=" & cbSchliessanlage.SelectedValue).Rows.Count > 0 Then
                        MsgBox("Der Schlüssel ist noch einem Zylinder zugewiesen!", MsgBoxStyle.Exclamation)
                    ElseIf m_datasource.RunQuery("select schluessel_nr from t_schlm_zuweisung_personal where schluessel_nr='" & strKeyNr.Replace("'", "''") & "' and anlagen_id=" & cbSchliessanlage.SelectedValue).Rows.Count > 0 Then
                        MsgBox("Der Schlüssel ist noch einer Person zugeordnet!", MsgBoxStyle.Exclamation)
                    ElseIf MsgBox("Wollen Sie den Schlüssel wirklich löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        If DelSchluessel(m_datasource, strKeyNr, cbSchliessanlage.SelectedValue, tRow.Cells("colKautoid").Value) Then
                            dgSchluessel.Rows.Remove(tRow)
                            FillSMSchluesselliste()
                        End If
                    End If
                Case colZuwKeyZyl.Name
                    Dim fKeyZyl = New SMZylinderSchluessel(m_datasource, tRow.Cells("colKautoid").Value, cbSchliessanlage.SelectedValue, tRow.Cells("colkeyname").Value, tRow.Cells("colkeynr").Value)
                    Dim fKeyZylForm = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, fKeyZyl, FormBorderStyle.FixedDialog)
                    ' The form is created as FixedDialog and then made resizable.
                    fKeyZylForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                    If fKeyZylForm.ShowDialog(Me) = DialogResult.OK Then
                        ' A full reload is used here instead of refilling only the key list.
                        cmdReload_Click(Me, Nothing)
                        m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)
                    End If
                Case colCopyKey.Name
                    Dim fKeyCopy = New FKeyCopy(m_datasource, tRow.Cells("colKautoid").Value, tRow.Cells("colKeyNr").Value, cbSchliessanlage.SelectedValue)
                    fKeyCopy.StartPosition = FormStartPosition.CenterParent
                    fKeyCopy.ShowDialog()
                    ' The grid is reloaded after the copy dialog closes, whatever it returned.
                    cmdReload_Click(Me, Nothing)

                Case colReport.Name
                    Dim aListenuebergabe() As String = {"000000-000-000"}
                    Dim strReportPath As String = PlugInManager.ReportsPath
                    ' Opens the "Schlüsselhistorie" report filtered by the selected locking system
                    ' and this key number. The report choice is locked, so the user cannot switch
                    ' to another report.
                    Dim fReports As FReports = New FReports(strReportPath, "SMDirekt", aListenuebergabe, m_datasource.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, ReportWindowStyle.NormalWindow, EnumReportAusgabe.rptDefault)
                    fReports.Filter = FReports.FilterScope.User Or FReports.FilterScope.Raumbuch
                    fReports.SQLParameters.Add("@anlagen_id", CStr(cbSchliessanlage.SelectedValue))
                    fReports.SQLParameters.Add("@schluessel_nr", tRow.Cells("colKeyNr").Value.ToString)
                    fReports.SelectedReport = "Schlüsselhistorie"
                    fReports.SelectReportEnabled = False
                    fReports.Show()
                    fReports.RunReport()

                Case colDokumenteKey.Name
                    ' Documents are writable when either the project-dependent policy or the root
                    ' policy allows writing.
                    Dim SecPolProject As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, m_rkvid)
                    Dim SecPolRoot As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedName)

                    ' The document key joins the row's Lieg_ID and the key id with a hyphen. For
                    ' example, Lieg_ID L7 and id 12 give "L7-12".
                    Dim FDoc As New FDoc(Me.m_datasource, Me.m_PlugInManager, DocCat, DocKey, CStr(tRow.DataBoundItem("Lieg_ID") & "-" & tRow.Cells("colKAutoId").Value), SecPolProject.AllowWrite Or SecPolRoot.AllowWrite)
                    FDoc.DocServerPath = TORTERIO.PropertyService.Get("RKVView.Documents.DocServerPath", "L:\RKVView_Dokumente")
                    FDoc.DocServerVerifyPath = TORTERIO.PropertyService.Get("RKVView.Documents.DocServerVerifyPath", "L:\RKVView_Dokumente\Verify")
                    FDoc.DocServerTimeOut = TORTERIO.PropertyService.Get("RKVView.Documents.Timeout", 120)
                    FDoc.DocServerUse = TORTERIO.PropertyService.Get("RKVView.Documents.UseDocServer", True)
                    FDoc.ShowDialog()
                    FDoc.Dispose()
                    ' Reloads the grid after the document dialog closes, whatever its result.
                    cmdReload_Click(Me, Nothing)
                Case colUnterschluessel.Name
                    ' Uses the key number read before the dispatch. The dialog's icon handle is
                    ' freed after the dialog closes.
                    Dim FUnterschlüsselliste As New FUnterschluesselEdit(m_datasource, cbSchliessanlage.SelectedValue, KeyNr)
                    FUnterschlüsselliste.Text = "Unterschlüssel bearbeiten (" & KeyNr & ")"
                    Dim hUnterIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
                    FUnterschlüsselliste.Icon = Icon.FromHandle(hUnterIcon)
                    FUnterschlüsselliste.StartPosition = FormStartPosition.CenterParent
                    FUnterschlüsselliste.ShowDialog()
                    DestroyIcon(hUnterIcon)
            End Select
        Catch ex As Exception
            MsgBox("Fehler bei der Schlüsselbearbeitung! " & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not m_datasource Is Nothing Then
                Me.m_datasource.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A right click on a column header opens the key menu at the click's x position, 5 pixels
    ''' down. The Tag gets the header's row index, which is -1.
    ''' </summary>
    Private Sub dgSchluessel_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgSchluessel.ColumnHeaderMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            cmnuSMK.Tag = e.RowIndex
            cmnuSMK.Show(dgSchluessel, New Point(e.X, 5))
        End If
    End Sub

    ''' <summary>
    ''' Only the item with the text "Hinzufügen" does anything. It opens the key editor in new mode
    ''' with an empty id, and closes the menu first so the menu does not stay open behind the modal
    ''' dialog.
    ''' </summary>
    Private Sub add_schluessel_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmnuSMK.ItemClicked
        If e.ClickedItem.Text = "Hinzufügen" Then
            Dim fKeyEdit = New SMSchluesselEdit(m_datasource, ModeEnum.Neu, "", cbSchliessanlage.SelectedValue)
            Dim fKeyEditForm = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, fKeyEdit, FormBorderStyle.FixedDialog)
            cmnuSMK.Close()
            If fKeyEditForm.ShowDialog(Me) = DialogResult.OK Then
                FillSMSchluesselliste()
            End If
        End If
    End Sub
#End Region
#Region "Firma"
    ''' <summary>
    ''' Clicking the name column or the edit column opens the same company editor. Errors are
    ''' reported as company errors, and the connection is closed at the end.
    ''' </summary>
    Private Sub dgFirma_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFirma.CellContentClick
        Try
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
                Exit Sub
            End If
            Dim tRow As DataGridViewRow = dgFirma.Rows.Item(e.RowIndex)
            Select Case dgFirma.Columns(e.ColumnIndex).Name
                Case colFirmenName.Name, colEditFirma.Name
                    Dim fFirma = New SMFirma(m_datasource, ModeEnum.Bearbeiten, tRow.Cells("colFirmenAutoId").Value.ToString, cbSchliessanlage.SelectedValue)
                    Dim fFirmaForm = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, fFirma, FormBorderStyle.FixedDialog)
                    If fFirmaForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        FillSMFirmenliste()
                    End If
                Case colDelFirma.Name
                    Dim hersteller_id As String = tRow.Cells("colFirmenAutoId").Value.ToString
                    ' A company is deleted only when no locking system, cylinder or key refers to
                    ' its id. The checks run in that order, and only the first hit is reported.
                    ' The id is put into the SQL as a bare number.
                    If m_datasource.RunQuery("select hersteller_id from t_schlm_anlage where hersteller_id=" & hersteller_id).Rows.Count > 0 Then
                        MsgBox("Es sind noch Schließanlagen dem Hersteller/Lieferanten zugewiesen", MsgBoxStyle.Exclamation)
                    ElseIf m_datasource.RunQuery("select hersteller_id from t_schlm_zylinder where hersteller_id=" & hersteller_id).Rows.Count > 0 Then
                        MsgBox("Es sind noch Zylinder dem Hersteller/Lieferanten zugewiesen!", MsgBoxStyle.Exclamation)
                    ElseIf m_datasource.RunQuery("select hersteller_id from t_schlm_schluessel where hersteller_id=" & hersteller_id).Rows.Count > 0 Then
                        MsgBox("Es sind noch Schluessel dem Hersteller/Lieferanten zugewiesen!", MsgBoxStyle.Exclamation)
                    ElseIf MsgBox("Wollen Sie den Hersteller/Lieferant wirklich löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        DelFirma(hersteller_id, tRow)
                    End If
            End Select
        Catch ex As Exception
            MsgBox("Fehler bei der Bearbeitung der Firma! " & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not m_datasource Is Nothing Then
                Me.m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After a company is added, the key list is refilled as well as the company list.
    ''' </summary>
    Private Sub add_Firma_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmnuSMF.ItemClicked
        If e.ClickedItem.Text = "Hinzufügen" Then
            Dim fFirma = New SMFirma(m_datasource, ModeEnum.Neu, "", cbSchliessanlage.SelectedValue)
            Dim fFirmaForm = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, fFirma, FormBorderStyle.FixedDialog)
            cmnuSMF.Close()
            If fFirmaForm.ShowDialog(Me) = DialogResult.OK Then
                FillSMSchluesselliste()
                FillSMFirmenliste()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the company row with a command on the data source's connection. The grid row is
    ''' removed only after ExecuteNonQuery returns, so on an error the row stays and a message is
    ''' shown.
    ''' </summary>
    Private Sub DelFirma(ByVal hersteller_id As String, ByVal tRow As DataGridViewRow)
        Try
            Using sqlCmd = m_datasource.Connection.CreateCommand

                sqlCmd.CommandText = "delete from t_schlm_hersteller where id=" & hersteller_id

                sqlCmd.ExecuteNonQuery()
                dgFirma.Rows.Remove(tRow)
            End Using
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Firma", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
        Finally
            If Not m_datasource Is Nothing Then
                Me.m_datasource.CloseConnection()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Turns the two checkboxes into a category filter for LoadFirma. Both checked give "509",
    ''' manufacturer only gives "1", supplier only gives "2", and neither gives "beide", which means
    ''' no filter.
    ''' </summary>
    Private Sub ckFirma_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckLieferant.CheckedChanged, ckHersteller.CheckedChanged
        Dim strStatus As String
        If ckHersteller.Checked And ckLieferant.Checked Then
            strStatus = "509" '509 = beide
        ElseIf ckHersteller.Checked Then
            strStatus = "1" 'Hersteller = 1
        ElseIf ckLieferant.Checked Then
            strStatus = "2" 'Lieferant = 2
        Else
            strStatus = "beide"
        End If
        LoadFirma(strStatus)
        ' A checked box is coloured light red (255,192,192), and an unchecked one light green
        ' (192,255,192).
        ckHersteller.BackColor = IIf(ckHersteller.Checked, Color.FromArgb(255, 192, 192), Color.FromArgb(192, 255, 192))
        ckLieferant.BackColor = IIf(ckLieferant.Checked, Color.FromArgb(255, 192, 192), Color.FromArgb(192, 255, 192))
    End Sub

    ''' <summary>
    ''' Builds the company query from the stored SQL resource. Any status other than "beide" adds an
    ''' unquoted numeric filter. For example, "1" gives "... where kategorie =1 order by kategorie
    ''' ". The result becomes the grid's data source.
    ''' </summary>
    Public Sub LoadFirma(ByVal status As String)
        Try
            Dim strSQL As String = My.Resources.sqlSMFirmenliste
            If status <> "beide" Then
                strSQL &= " where kategorie =" & status
            End If
            strSQL &= " order by kategorie "

            dgFirma.DataSource = m_datasource.RunQuery(strSQL)
        Catch ex As Exception
            ' On an error, only a message is shown, and the grid keeps its previous data source.
            MsgBox("Fehler beim Laden der Firmenliste", )
        Finally
            If Not m_datasource Is Nothing Then
                Me.m_datasource.CloseConnection()
            End If
        End Try
    End Sub
#End Region

End Class
