' Connects the map selection, the loaded project and the cbSchliessanlage combo box to this
' plug-in's key data, and publishes the results. SelectedGraphElementsChanged turns the selected
' map objects into a quoted ID list. When rooms are selected it narrows that list to doors
' bordering them, then loads the key assignments for the chosen system and hands them to
' m_DataProvider. XMLDocChanged and the combo's SelectedIndexChanged set the selected system first
' and only then reload the grids and publish, so the system ID must be in place before anything is
' queried. The four grids share m_AktuelleSpalte, which their right-click handlers set and their
' Enter-key searches read; the key grid also sets m_SelKey, which PublishHervorheben uses to color
' the rooms that key reaches.
Imports System.Windows.Forms
Imports TORTERIO.BLL
Imports TORTERIO.BLL.Common
Imports TORTERIO.XMLStructure
Imports TORTERIO.Security
Imports TORTERIO.XMLStructure.XMLDocument
Imports ADGV
Imports TORTERIO.LogHandler

Partial Public Class SmMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

#Region "Steuerelemente"

#End Region

#Region "Variablendeklaration"

#End Region

#Region "SelectedGraphElementsChanged"
    ''' <summary>
    ''' Schlüssel zu den in der Karte ausgewählten Türen, Räumen und sonstigen Objekten veröffentlichen
    ''' </summary>
    ''' <param name="Elements">Ausgewählte Elemente</param>
    ''' <remarks></remarks>
    Public Overrides Sub SelectedGraphElementsChanged(ByVal Elements As TORTERIO.TORTERIOCollections.TORTERIOHashArrayList)
        ' Nothing happens until a system is chosen in cbSchliessanlage. Any failure below,
        ' including a selected ID shorter than 14 characters, is only logged, and the rest of the
        ' method is skipped.
        Try
            If cbSchliessanlage.SelectedValue IsNot Nothing Then
                FillDgTuerZylinder()
                ' Each selection class is fetched separately by its numeric ID; the last call
                ' takes a comma-separated set. A result may be Nothing or empty, and the checks
                ' below treat both alike.
                Dim tuerIds() As String = ObjectKeyProvider.GetRKVIds_FromCurrentSel_ByGewerkIDArray(47)
                Dim oeffnungIds() As String = ObjectKeyProvider.GetRKVIds_FromCurrentSel_ByGewerkIDArray(46)
                Dim raumIds() As String = ObjectKeyProvider.GetRKVIds_FromCurrentSel_ByGewerkIDArray(49)
                Dim sonstigeIds() As String = ObjectKeyProvider.GetRKVIds_FromCurrentSel_ByGewerkIDArray("51,63,127,4001")
                ' Stored even when empty or Nothing, so m_SelRaumIDS always matches the latest
                ' selection.
                m_SelRaumIDS = raumIds
                If tHistorie IsNot Nothing Then
                    tHistorie.LoadDatenBeiWechsel()
                End If

                ' Continues only if at least one of the four arrays has an element; an empty
                ' selection publishes nothing.
                If (tuerIds IsNot Nothing AndAlso tuerIds.Length > 0) OrElse (oeffnungIds IsNot Nothing AndAlso oeffnungIds.Length > 0) OrElse (raumIds IsNot Nothing AndAlso raumIds.Length > 0) OrElse (sonstigeIds IsNot Nothing AndAlso sonstigeIds.Length > 0) Then
                    Dim alleIds As New List(Of String)
                    If tuerIds IsNot Nothing Then
                        alleIds.AddRange(tuerIds)
                    End If
                    If oeffnungIds IsNot Nothing Then
                        alleIds.AddRange(oeffnungIds)
                    End If
                    If raumIds IsNot Nothing Then
                        alleIds.AddRange(raumIds)
                    End If
                    If sonstigeIds IsNot Nothing Then
                        alleIds.AddRange(sonstigeIds)
                    End If

                    '' Flächen-IDs (erste 14 Zeichen) ohne Doppelte
                    Dim flaechenDict As New Dictionary(Of String, String)
                    Dim flaechenIds As New List(Of String)
                    Dim idListe As String
                    ' The dictionary is only a fast membership test, while the list keeps
                    ' first-seen order. For example, IDs starting with P1, P1 and P2 give the list
                    ' P1, P2.
                    For Each id As String In alleIds
                        If Not flaechenDict.ContainsKey(id.Substring(0, 14)) Then
                            flaechenDict.Add(id.Substring(0, 14), Nothing)
                            flaechenIds.Add(id.Substring(0, 14))
                        End If
                    Next

                    ' Default list used when no room is selected; for example, IDs A and B give
                    ' 'A','B'.
                    idListe = "'" & Join(alleIds.ToArray(), "','") & "'"
                    ' With rooms selected, the list is rebuilt from the door dictionary returned
                    ' for the distinct prefixes. The non-room IDs gathered above no longer appear
                    ' in it.
                    If raumIds IsNot Nothing AndAlso raumIds.Length > 0 Then
                        '' Nur Türen, die innen oder außen an einen ausgewählten Raum grenzen
                        Dim innenAussen As Dictionary(Of String, DataRow) = TORTERIO.BLL.FMSchluessel.SelectInnenAussenRkvIdDict(m_datasource, "'" & Join(flaechenIds.ToArray(), "','") & "'")
                        idListe = ""
                        For Each tuerId As String In innenAussen.Keys
                            For Each raumId As String In raumIds
                                ' A door is appended once per matching room. With rooms R1 and R2
                                ' selected, a door with INNEN R1 and AUSSEN R2 appears twice, as
                                ' 'T','T',.
                                If innenAussen(tuerId)("INNEN").ToString() = raumId OrElse innenAussen(tuerId)("AUSSEN").ToString() = raumId Then
                                    idListe = idListe & "'" & tuerId & "',"
                                End If
                            Next
                        Next
                        ' Drops the trailing comma, so 'T1','T2', becomes 'T1','T2'. If no door
                        ' matched, the list stays empty.
                        idListe = idListe.TrimEnd(","c)
                    End If

                    ' An empty list skips both the query and the publish, so m_TuerIDSReport keeps
                    ' its earlier value.
                    If idListe <> String.Empty Then
                        m_TuerIDSReport = idListe
                        ' The prefix list is passed alongside the ID list, and CInt requires the
                        ' selected value to be numeric.
                        Dim dt As DataTable = TORTERIO.BLL.FMSchluessel.SelectSchluesselZuRaum(m_datasource, CInt(cbSchliessanlage.SelectedValue), idListe, "'" & Join(flaechenIds.ToArray(), "','") & "'", False)
                        ' A non-empty raumIds always means the room-filtered list above was
                        ' used, so the room variant is published.
                        If raumIds Is Nothing OrElse raumIds.Length = 0 Then
                            m_DataProvider.PublishInfo(dt, idListe, m_PublishMaxAnzahl)
                        Else
                            m_DataProvider.PublishInfoRaum(dt, idListe, m_PublishMaxAnzahl)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(SmMain), "Fehler beim Laden der Eigenschaften", ex)
        End Try
    End Sub
#End Region

#Region "CurrentXMLChanged"
    ''' <summary>
    ''' Nur bei Änderung des Projektes oder der Seite (oder bei Initialisierung)
    ''' </summary>
    ''' <param name="CurrXMLDoc">Aktuelles XML </param>
    ''' <remarks></remarks>
    Public Overrides Sub XMLDocChanged(ByVal CurrXMLDoc As TORTERIO.XMLStructure.XMLDocument.XMLDoc)
        ' The system is picked from the loaded plan first, so the publish below uses the new
        ' selection; CInt of a Nothing SelectedValue gives 0.
        SetComboSA()
        Me.m_DataProvider.PublishIntern(CInt(cbSchliessanlage.SelectedValue), Me.m_PublishMaxAnzahl)
    End Sub
#End Region

    ''' <summary>
    ''' Selects the cbSchliessanlage entry that matches the current plan. It tries the combined
    ''' lieg_id-obj_id key of the first object ID, then falls back to the first lieg_id alone, using
    ''' only the first result row. A match is applied only if its ID exists in the combo's own
    ''' DataTable, so the selection never moves to a system the combo does not list; with no match,
    ''' the current selection stays.
    ''' </summary>
    Private Sub SetComboSA()
        Try
            Dim arre() As String = ObjectKeyProvider.GetLiegIds_FromROOMs_Arr()
            Dim arro() As String = ObjectKeyProvider.GetObjIds_FromROOMs_Arr()
            Dim SAdt As DataTable = DirectCast(cbSchliessanlage.DataSource, DataTable)
            If arro IsNot Nothing AndAlso arre IsNot Nothing AndAlso SAdt IsNot Nothing Then
                ' Only element 0 of each array is used, and single quotes are doubled. An empty
                ' array throws, and the Catch logs it.
                Dim sql As String = "select * from T_SCHLM_ANLAGE where lieg_id + '-' + obj_id in ('" & Replace(arro(0), "'", "''") & "')"
                Dim dt As DataTable = m_datasource.RunQuery(sql)
                If dt.Rows.Count > 0 Then
                    Dim sa_id As Integer = dt.Rows(0)("id")
                    If SAdt.Select("ID=" & sa_id.ToString).Length > 0 Then
                        ' Assigning a different SelectedValue raises SelectedIndexChanged, which
                        ' reloads the grids and publishes again.
                        cbSchliessanlage.SelectedValue = dt.Rows(0)("id")
                    End If
                Else
                    sql = "select * from T_SCHLM_ANLAGE where lieg_id ='" & Replace(arre(0), "'", "''") & "'"
                    dt = m_datasource.RunQuery(sql)

                    If dt.Rows.Count > 0 Then
                        Dim sa_id As Integer = dt.Rows(0)("id")
                        If SAdt.Select("ID=" & sa_id.ToString).Length > 0 Then
                            cbSchliessanlage.SelectedValue = dt.Rows(0)("id")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(SmMain), "Fehler beim Auswählen der Schließanlage", ex)
        End Try
    End Sub

    Private Sub LoadCBSchliessanlage(ByVal liegid As String)
        '' cbSchliessanlage Füllen
        Try
            ' Rebinds cbSchliessanlage to the control returned by DBLayer.GetComboSA, passing the
            ' security policy and the state of chkShowinaktive. Errors here are shown to the user,
            ' not only logged.
            cbSchliessanlage = DBLayer.GetComboSA(m_datasource, cbSchliessanlage, liegid, m_SecPolicy, SmMain.ProvidedName, "", chkShowinaktive.Checked)

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DBLayer), "Fehler beim Befüllen der Schließanlage " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads all four lists and the door grid for the new system, clears ckPerson and publishes.
    ''' It also runs when SetComboSA changes SelectedValue.
    ''' </summary>
    Private Sub cbSchliessanlage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSchliessanlage.SelectedIndexChanged
        Me.FillSMZylinderliste()
        Me.FillSMSchluesselliste()
        Me.FillSMFirmenliste()
        Me.FillSMPersonenliste()
        FillDgTuerZylinder()
        ckPerson.Checked = False
        Me.m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, Me.m_PublishMaxAnzahl)
    End Sub

#Region " Try Branch "


    ''' <summary>
    ''' Checks a required text field. Nothing, blank or whitespace-only text, or text containing an
    ''' apostrophe or '#', is rejected with a message naming tbFeld. VB's Trim returns an empty
    ''' string for Nothing, so the non-short-circuit Or does not fail on Nothing. For example, "A#1"
    ''' and "  " are rejected, while "A1" passes.
    ''' </summary>
    Public Shared Function TextboxEintrag(ByVal el As String, ByVal tbFeld As String) As Boolean

        If el Is Nothing Or Trim(el) = String.Empty Then
            MsgBox(tbFeld & " muss ausgefüllt werden!", MsgBoxStyle.Exclamation)
            Return False
        ElseIf el.Contains("'") Or el.Contains("#") Then
            MsgBox(tbFeld & " darf keine Sonderzeichen beinhalten!", MsgBoxStyle.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Looser check for optional fields: Nothing, empty text and '#' all pass, and only an
    ''' apostrophe is rejected.
    ''' </summary>
    Public Shared Function sonderzeichen(ByVal el As String, ByVal tbFeld As String) As Boolean

        If el Is Nothing Then
            Return True
        ElseIf el.Contains("'") Then
            MsgBox(tbFeld & " darf keine Sonderzeichen beinhalten!", MsgBoxStyle.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function

#End Region

#Region "Kontextmenuesuche"


#Region "RegisterSearchProvider"
    ''' <summary>
    ''' Kontextmenü in der Karte registieren
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RegisterSearchProvider()

        ' One shared SMManSearchProvider serves all instances; the Instance check stops a second
        ' control from adding it again. Nothing is registered without a PlugInManager.
        If PlugInManager IsNot Nothing AndAlso SMManSearchProvider.Instance Is Nothing Then
            SMManSearchProvider.Instance = New SMManSearchProvider(m_datasource)
            PlugInManager.SearchProviders.Add(SMManSearchProvider.Instance.Id, SMManSearchProvider.Instance)
        End If

    End Sub

#End Region


#End Region

    ''' <summary>
    ''' Wraps a UserControl in a new Form whose client area matches the control's size. The border
    ''' is measured as a fresh Form's outer size minus its DisplayRectangle. For example, a 300x300
    ''' form with a 284x261 display area gives 16x39, so a 500x400 control yields a 516x439 form.
    ''' </summary>
    Public Shared Function CreateForm4UserControl(ByVal Caption As String, ByVal ico As Drawing.Icon, ByVal uc As System.Windows.Forms.UserControl, Optional ByVal BorderStyle As System.Windows.Forms.FormBorderStyle = FormBorderStyle.Sizable) As System.Windows.Forms.Form
        '' Creates a Form from an inherided UserControl
        Dim frm As New Form
        Dim frmBorderWidth As Integer = frm.Width - frm.DisplayRectangle.Width
        Dim frmBorderHeight As Integer = frm.Height - frm.DisplayRectangle.Height
        frm.Size = New Size(uc.Width + frmBorderWidth, uc.Height + frmBorderHeight)
        frm.Text = Caption
        frm.Icon = ico
        ' The minimum width follows the control's MinimumSize, but the minimum height uses its
        ' current Height, so the form cannot be made shorter than it opens.
        frm.MinimumSize = New Size(uc.MinimumSize.Width + frmBorderWidth, uc.Height + frmBorderHeight)
        frm.Controls.Add(uc)
        uc.Dock = DockStyle.Fill
        frm.FormBorderStyle = BorderStyle
        ' CenterParent takes effect when the form is shown modally with an owner.
        frm.StartPosition = FormStartPosition.CenterParent
        Return frm
    End Function


    ''' <summary>
    ''' Hilfe anzeigen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TORTERIO.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Schluesselmanagement.chm::/Schlüsselmanagement.htm#KeyUeberschrift")
    End Sub


    Private Sub cmdImpExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImpExp.Click

        ' The dialog receives the selected system ID and its display text; Using disposes it once
        ' it closes.
        Using Form As New SMImpExp(m_datasource, cbSchliessanlage.SelectedValue, cbSchliessanlage.Text) With {
            .Text = "Schließanlagen Import / Export ..."
        }
            ' Only OK reloads the cylinder, key and person lists.
            If Form.ShowDialog(Me) = DialogResult.OK Then
                Me.FillSMZylinderliste()
                Me.FillSMSchluesselliste()
                Me.FillSMPersonenliste()
            End If
        End Using
    End Sub


#Region " ContextMenu "

    Private Sub dg_CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgZylinder.CellContextMenuStripNeeded
        ' Header cells (row index -1) change nothing here, whereas the other three grids store the
        ' column index even for headers.
        If e.RowIndex >= 0 Then
            m_AktuelleSpalte = e.ColumnIndex
            dgZylinder.Rows(e.RowIndex).Selected = True
        End If
    End Sub

    Private Sub dg_CellContextMenuStripNeededKEY(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgSchluessel.CellContextMenuStripNeeded
        ' The column is remembered for the Enter-key search in this grid's context menu.
        m_AktuelleSpalte = e.ColumnIndex
        'Neue Kontextmenüs Einbindung mit KyeNR
        If e.RowIndex >= 0 Then
            dgSchluessel.Rows(e.RowIndex).Selected = True
            Dim row1 As DataGridViewRow = dgSchluessel.Rows(e.RowIndex)
            ' Stores the key number as a single-quoted SQL literal with apostrophes doubled, so
            ' O'1 becomes 'O''1'; an empty cell gives ''. PublishHervorheben places m_SelKey
            ' inside its IN clause.
            m_SelKey = "'" & Replace(row1.Cells("colKeyNr").Value & "", "'", "''") & "'"
        End If
    End Sub

    Private Sub dg_CellContextMenuStripNeededAnl(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgAnlagen.CellContextMenuStripNeeded
        m_AktuelleSpalte = e.ColumnIndex
        If e.RowIndex >= 0 Then
            dgAnlagen.Rows(e.RowIndex).Selected = True
        End If
    End Sub
    Private Sub dg_CellContextMenuStripNeededPers(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgPersonal.CellContextMenuStripNeeded
        m_AktuelleSpalte = e.ColumnIndex
        If e.RowIndex >= 0 Then
            dgPersonal.Rows(e.RowIndex).Selected = True
        End If
    End Sub
#End Region


#Region " Suchecode "
#Region "Such Code Zylinder"
    Private Sub SuchenInhaltDGzyl(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBoxZyl.KeyPress
        ' Enter (character 13) runs the search in the column last right-clicked. The box is then
        ' cleared, the context menu hidden and the key marked handled.
        If e.KeyChar = Chr(13) Then
            SearchInColumnZyl(m_AktuelleSpalte, ToolStripTextBoxZyl.Text)
            ToolStripTextBoxZyl.Text = ""
            cmnuSMZ.Visible = False
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Finds the first row whose cell text matches Pattern with VB Like, case-insensitive because
    ''' both sides are lowered, so *, ? and # act as wildcards. For example, "ab*" matches "ABC";
    ''' without wildcards the whole text must match.
    ''' </summary>
    Private Sub SearchInColumnZyl(ByVal ColIndex As Integer, ByVal Pattern As String)
        Try
            Dim IsFound As Boolean = False
            For Each Row As DataGridViewRow In dgZylinder.Rows
                If Row.Cells(ColIndex).Value.ToString().ToLower() Like Pattern.ToLower() Then
                    ' Scrolls so the hit sits near the middle of the visible rows: index 50 with
                    ' 20 displayed rows gives 40. The Double result is rounded to Integer, so 5 -
                    ' 7.5 = -2.5 rounds to -2 and is then clamped to 0.
                    Dim y As Integer = Row.Index - (dgZylinder.DisplayedRowCount(True) / 2)
                    If y < 0 Then y = 0
                    dgZylinder.FirstDisplayedScrollingRowIndex = y
                    Row.Selected = True
                    IsFound = True
                    Exit For
                End If
            Next
            If Not IsFound Then
                MsgBox("Kein Ergebnis gefunden.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' A cell whose Value is Nothing, or a column index left invalid by a header click,
            ' ends up here as a search error.
            MsgBox("Fehler beim Suchvorgang. " & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
#End Region

#Region "Such Code Key"
    Private Sub SuchenInhaltDGkey(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBoxKey.KeyPress
        If e.KeyChar = Chr(13) Then
            SearchInColumnKey(m_AktuelleSpalte, ToolStripTextBoxKey.Text)
            ToolStripTextBoxKey.Text = ""
            cmnuSMK.Visible = False
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same search and scrolling as SearchInColumnZyl, applied to dgSchluessel.
    ''' </summary>
    Private Sub SearchInColumnKey(ByVal ColIndex As Integer, ByVal Pattern As String)
        Try
            Dim IsFound As Boolean = False
            For Each Row As DataGridViewRow In dgSchluessel.Rows
                If Row.Cells(ColIndex).Value.ToString().ToLower() Like Pattern.ToLower() Then
                    Dim y As Integer = Row.Index - (dgSchluessel.DisplayedRowCount(True) / 2)
                    If y < 0 Then y = 0
                    dgSchluessel.FirstDisplayedScrollingRowIndex = y
                    Row.Selected = True
                    IsFound = True
                    Exit For
                End If
            Next
            If Not IsFound Then
                MsgBox("Kein Ergebnis gefunden.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Suchvorgang. " & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
#End Region

#Region "Such Code Anlagen"

    Private Sub SuchenInhaltDGAnalgen(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBoxSA.KeyPress
        If e.KeyChar = Chr(13) Then
            SearchInColumnAnlagen(m_AktuelleSpalte, ToolStripTextBoxSA.Text)
            ToolStripTextBoxSA.Text = ""
            cmnuSM.Visible = False
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same search and scrolling as SearchInColumnZyl, applied to dgAnlagen.
    ''' </summary>
    Private Sub SearchInColumnAnlagen(ByVal ColIndex As Integer, ByVal Pattern As String)
        Try

            Dim IsFound As Boolean = False
            For Each Row As DataGridViewRow In dgAnlagen.Rows
                If Row.Cells(ColIndex).Value.ToString().ToLower() Like Pattern.ToLower() Then
                    Dim y As Integer = Row.Index - (dgAnlagen.DisplayedRowCount(True) / 2)
                    If y < 0 Then y = 0
                    dgAnlagen.FirstDisplayedScrollingRowIndex = y
                    Row.Selected = True
                    IsFound = True
                    Exit For
                End If
            Next
            If Not IsFound Then
                MsgBox("Kein Ergebnis gefunden.1", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Suchvorgang. " & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
#End Region

#Region "Such Code Personal"

    Private Sub SuchenInhaltDGPersonal(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBoxPer.KeyPress
        If e.KeyChar = Chr(13) Then
            SearchInColumnPer(m_AktuelleSpalte, ToolStripTextBoxPer.Text)
            ToolStripTextBoxPer.Text = ""
            cmnuSMPer.Visible = False
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same search and scrolling as SearchInColumnZyl, applied to dgPersonal.
    ''' </summary>
    Private Sub SearchInColumnPer(ByVal ColIndex As Integer, ByVal Pattern As String)
        Try
            Dim IsFound As Boolean = False
            For Each Row As DataGridViewRow In dgPersonal.Rows
                If Row.Cells(ColIndex).Value.ToString().ToLower() Like Pattern.ToLower() Then
                    Dim y As Integer = Row.Index - (dgPersonal.DisplayedRowCount(True) / 2)
                    If y < 0 Then y = 0
                    dgPersonal.FirstDisplayedScrollingRowIndex = y
                    Row.Selected = True
                    IsFound = True
                    Exit For
                End If
            Next
            If Not IsFound Then
                MsgBox("Kein Ergebnis gefunden.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Suchvorgang. " & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
#End Region

#End Region
    Private Sub SchlüsselHervorhebeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchlüsselHervorhebeToolStripMenuItem.Click
        'sucht alle Türen heraus die in der aktuellen Schließanlage mit dem Schlüssel aufgesperrt werden 
        '--> filter muss verändert werden--> nur mehr die grünen (anlagen die den Schlüssel besitze) anzeigen 
        '--> man kann in den Gruppen weiter navigieren, eine bestimmte Tür mit einem Zugang auswählen--.>
        '--> die daraufhin die markierung (mit dem hilfe des kontextmenüs zurücknehmen) 
        Try
            ' Cleared first so repeated clicks do not accumulate IDs; then the RKVId of each graph
            ' object with GewerkID 47 is collected.
            Me.m_arrRKVIds.Clear()
            For Each GObjekt As TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.TORTERIOGBase In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects

                If GObjekt.GewerkID = 47 Then
                    Me.m_arrRKVIds.Add(GObjekt.RKVId)
                End If
            Next
            PublishHervorheben(m_arrRKVIds)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SmMain), "Fehler beim Hervorheben" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Colors the rooms on both sides of each door that the selected key (m_SelKey) opens in the
    ''' selected system. Earlier highlighting is cleared first and the clear button is enabled. The
    ''' matching rows are used twice: their first 14 ID characters decide where to zoom, and their
    ''' INNEN and AUSSEN room IDs receive the property values.
    ''' </summary>
    Private Sub PublishHervorheben(ByVal AlleTuerList As ArrayList)

        Try
            cmdHervorhebungLoeschen.Enabled = True
            Dim tmpDic As New Dictionary(Of String, TORTERIO.PropertyValue)


            HervorhebungenLoeschen(tmpDic)
            ' Nothing here means no plan is loaded, which leads to asking the user before zooming.
            Dim FlOId() As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetFloorIds_FromROOMs_Arr()
            Dim sql As String = ""

            sql += "select sonst.*,SCHLUESSEL_NR " & vbNewLine
            sql += ",qrr_tuer.ZU_RAUM_INNEN as INNEN" & vbNewLine
            sql += ",QRR_TUER.ZU_RAUM_AUSSEN as AUSSEN" & vbNewLine
            sql += "from T_SCHLM_ZUWEISUNG_TUER_SONST sonst" & vbNewLine
            sql += "left join  T_SCHLM_ZUWEISUNG_ZYLINDER schl on sonst.ZYLINDER_NR = schl.ZYLINDER_NR and sonst.ANLAGEN_ID = schl.ANLAGEN_ID" & vbNewLine
            sql += "left join QRR_TUER on qrr_tuer.RKV_ID = sonst.TUER_ID " & vbNewLine
            sql += " where sonst.anlagen_id=" & CInt(cbSchliessanlage.SelectedValue) & vbNewLine
            sql += " and schl.schluessel_nr in (" & m_SelKey & ")" & vbNewLine
            ' Keeps only doors whose inner and outer room IDs are both longer than 14 characters.
            sql += " and (len(QRR_TUER.ZU_RAUM_AUSSEN) >14 and len(qrr_tuer.ZU_RAUM_INNEN) > 14)" & vbNewLine
            Dim dt As DataTable = m_datasource.RunQuery(sql)

            If dt.Rows.Count > 0 Then
                '' Raumeinteilung an die Fläche springen
                Dim ZoomFlaecheId As New List(Of String)
                For Each dr As DataRow In dt.Rows
                    Dim strTemp As String = dr("tuer_id").ToString.Substring(0, 14)
                    ' Remove before Add keeps each prefix once but moves it to the end. For
                    ' example, prefixes P1, P2, P1 give P2, P1, so ZoomFlaecheId(0) is P2.
                    ZoomFlaecheId.Remove(strTemp)
                    ZoomFlaecheId.Add(strTemp)
                Next

                ' Zooms only when needed. With no plan loaded, the user is asked first; with a
                ' plan loaded, it zooms only if the loaded floor's ID is not among the prefixes.
                If FlOId Is Nothing AndAlso ZoomFlaecheId.Count > 0 Then
                    If MsgBox("Es ist kein Plan geladen" & vbNewLine & "Wollen Sie den Plan zu dieser Schließanlage laden?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        TORTERIO.BLL.FMCommon.ZoomToElement(ZoomFlaecheId(0), m_PlugInManager, "Schluesselmanagement")
                    End If
                ElseIf FlOId IsNot Nothing AndAlso ZoomFlaecheId.Count > 0 AndAlso Not ZoomFlaecheId.Contains(FlOId(0)) Then
                    TORTERIO.BLL.FMCommon.ZoomToElement(ZoomFlaecheId(0), m_PlugInManager, "Schluesselmanagement")
                End If

                '' Färbung
                For Each dr As DataRow In dt.Rows
                    ' A fresh one-entry dictionary is published to the inner room under SMMan2,
                    ' then another to the outer room under SMMan3.
                    tmpDic = New Dictionary(Of String, TORTERIO.PropertyValue)
                    Dim tmpPropvalue As TORTERIO.PropertyValue
                    tmpPropvalue = New TORTERIO.PropertyValue("SM_Keyzugang(innen)", "Zugang(innen)", "Schlüsselzugang (innen)", "Schlüsselmanagement Zugang (innen)", "Schlüsselzugang Beschreibung (innen)", p_DataType)
                    tmpDic.Add(tmpPropvalue.Name, tmpPropvalue)
                    Me.PlugInManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan2", dr("innen").ToString, tmpDic)

                    tmpDic = New Dictionary(Of String, TORTERIO.PropertyValue)
                    tmpPropvalue = New TORTERIO.PropertyValue("SM_Keyzugang(aussen)", "Zugang(aussen)", "Schlüsselzugang (aussen)", "Schlüsselmanagement Zugang (aussen)", "Schlüsselzugang Beschreibung (aussen)", p_DataType)
                    tmpDic.Add(tmpPropvalue.Name, tmpPropvalue)
                    Me.PlugInManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan3", dr("aussen").ToString, tmpDic)
                Next
                '' Activate PropertyColoring in Session
                TORTERIO.SessionService.Set("PropertyColor_SetColorProperty", "Schlüsselmanagement Zugang (innen);SM_Keyzugang(innen)")
                TORTERIO.SessionService.Set("PropertyColor_SetColorProperty", "Schlüsselmanagement Zugang (aussen);SM_Keyzugang(aussen)")
                ' Coloring is switched on only after both property names have been set in the
                ' session.
                TORTERIO.SessionService.Set("PropertyColor_SetColoringOnOff", "True")
            Else
                ' Reached when the key has no assignment in this system, or no matching door has
                ' both room IDs long enough; the message shows the quoted key value.
                MsgBox("Zu dem ausgewählten Schlüssel (" & m_SelKey & ") gibt es in der ausgewählten Schließanlage keine Zuweisung" & vbCrLf & "Die Färbung wurde nicht aktiviert", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SmMain), "Fehler beim Hervorheben " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
End Class
