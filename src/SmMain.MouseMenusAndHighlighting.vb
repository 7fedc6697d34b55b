' Handles the mouse, context-menu and button actions of the locking-system view. These cover grid
' clicks that select rows or open the key menu, reloading every list for the chosen system, and
' highlighting in the floor plan the rooms or doors a selected person can reach, or clearing that
' highlighting. They also cover issuing and removing key reservations, importing cylinder-to-door
' assignments from an Excel sheet, printing, and a per-door assignment report. Highlighting is
' published on three channels (inner room, outer room, door) plus session settings that turn
' property coloring on; clearing sends the same channels with no values, and Hervorheben clears
' before it publishes. Most actions read the locking system from cbSchliessanlage and the person
' from the selected dgPersonal row.
Imports TORTERIO
Imports TORTERIO.Model
Imports TORTERIO.BLL
Imports TORTERIO.BLL.SM
Imports TORTERIO.BLL.Common
Imports TORTERIO.BLL.DRARALIO.Tasks
Imports TORTERIO.XMLStructure
Imports System.IO
Imports TORTERIO.PlugInLib


Partial Public Class SmMain
    Inherits AbstractPlugInUC

#Region "Declarations"

#End Region

#Region "Zylinderliste"

    ''' <summary>
    ''' Remembers the clicked key row and, on a right click, opens the key context menu at the
    ''' click. Header clicks (RowIndex -1) are ignored, so the menu only ever sees a real row index
    ''' in its Tag.
    ''' </summary>
    Private Sub dgSchluessel_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgSchluessel.CellMouseClick

        Try

            If e.RowIndex >= 0 Then
                ' The Tag is set for any mouse button, so a left click also changes which row a
                ' later menu action uses.
                cmnuSMK.Tag = e.RowIndex ' Zeile markieren
                ' e.Y is relative to the clicked cell, so the row's top edge in the grid is added
                ' to place the menu at the pointer's height within dgSchluessel.
                Dim yPos As Integer = dgSchluessel.GetRowDisplayRectangle(e.RowIndex, True).Y + e.Y

                If e.Button = Windows.Forms.MouseButtons.Right Then
                    cmnuSMK.Show(Me.dgSchluessel, New Point(e.X, yPos))
                End If
            End If

        Catch ex As Exception
            MsgBox("Fehler" & ex.Message, vbInformation)
        End Try

    End Sub

    ''' <summary>
    ''' Marks the clicked person row as selected, so it appears in SelectedRows, which Hervorheben
    ''' and the reservation handlers read with Item(0).
    ''' </summary>
    Private Sub dgPersonal_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgPersonal.CellMouseClick
        Try
            If e.RowIndex >= 0 Then ' wenn Zeile angeklicht
                dgPersonal.Rows(e.RowIndex).Selected = True ' Zeile selektieren
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "Funktionstasten"

    ''' <summary>
    ''' Neu Laden der gesamten Daten für eine Schließanlage
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReload.Click

        ' The system list is filled first because the other lists are built for the system chosen
        ' there.
        FillSMAnlagenliste()
        ' With no system rows there is nothing to load into the other four lists, so they are left
        ' as they are.
        If dgAnlagen.Rows.Count > 0 Then ' Wenn ein Sperrsystem vorhanden wird alles in den anderen Listen gefüllt.
            FillSMZylinderliste()
            FillSMSchluesselliste()
            FillSMPersonenliste()
            FillSMFirmenliste()
        End If
    End Sub

    ''' <summary>
    ''' Clears the plan highlighting and disables the button again; Hervorheben is what enables it.
    ''' </summary>
    Private Sub cmdHervorhebungLoeschen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHervorhebungLoeschen.Click
        Dim tpvals As New Dictionary(Of String, PropertyValue)
        HervorhebungenLoeschen(tpvals)
        cmdHervorhebungLoeschen.Enabled = False
    End Sub

    ''' <summary>
    ''' Löscht die Hervorhebungen
    ''' </summary>
    ''' <param name="tpvals"></param>
    ''' <remarks></remarks>
    Private Sub HervorhebungenLoeschen(ByRef tpvals As Dictionary(Of String, PropertyValue))
        ' Publishes every door or window in the selected system and its inner and outer room with no property
        ' values, which clears earlier highlighting.
        Try
            Dim sql As String = ""
            ' One row per door or window assignment of the system, with the key number from the
            ' cylinder assignment joined on cylinder and system.
            sql &= "select sonst.*,SCHLUESSEL_NR " & vbNewLine
            ' The rooms come from QRR_TUER or, for a window, from QRR_FENSTER, as in Hervorheben.
            sql &= ",isnull(qrr_tuer.ZU_RAUM_INNEN,fenster.ZU_RAUM_INNEN) as INNEN" & vbNewLine
            sql &= ",isnull(QRR_TUER.ZU_RAUM_AUSSEN,fenster.ZU_RAUM_AUSSEN) as AUSSEN" & vbNewLine
            sql &= "from T_SCHLM_ZUWEISUNG_TUER_SONST sonst" & vbNewLine
            sql &= "left join  T_SCHLM_ZUWEISUNG_ZYLINDER schl on sonst.ZYLINDER_NR = schl.ZYLINDER_NR and sonst.ANLAGEN_ID = schl.ANLAGEN_ID" & vbNewLine
            sql &= "left join QRR_TUER on qrr_tuer.RKV_ID = sonst.TUER_ID " & vbNewLine
            sql &= "left join QRR_FENSTER fenster on fenster.RKV_ID = sonst.TUER_ID" & vbNewLine

            ' SelectedValue is put into the SQL unquoted, so it has to be the numeric system id.
            sql &= " where sonst.anlagen_id=" & Me.cbSchliessanlage.SelectedValue & vbNewLine
            Dim dt As DataTable = m_datasource.RunQuery(sql)
            ' Every assignment row sends three clears (inner room, outer room, door), so a room
            ' shared by several doors is cleared once per door.
            For Each row As DataRow In dt.Rows
                PlugInManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan2", row.Item("innen").ToString, Nothing)
                PlugInManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan3", row.Item("aussen").ToString, Nothing)
                PlugInManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMManTuer", row.Item("tuer_id").ToString, Nothing)

            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Löschen der Hervorhebung " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Hervorheben des selektierten Raumes eine Person bekommt Zugang
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <paramTagname="e"></paramTagname>
    ''' <remarks></remarks>
    Private Sub PersonHervorhebenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PersonHervorhebenToolStripMenuItem.Click
        Try
            Hervorheben("raum")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Hervorheben des selektierten Raumes eine Person bekommt Zugang
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <paramTagname="e"></paramTagname>
    ''' <remarks></remarks>
    Private Sub PersonHervorhebenTürenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PersonHervorhebenTürenToolStripMenuItem.Click
        Hervorheben("tuer")
    End Sub

    ''' <summary>
    ''' Hervorheben die Tür oder das Fenster zu dem die Person Zugang hat
    ''' </summary>
    ''' <param name="Unterscheidung"></param>
    ''' <remarks></remarks>
    Private Sub Hervorheben(Unterscheidung As String)
        ' Highlights either the rooms on both sides of each door or window the selected person can
        ' open ("raum") or the doors and windows themselves ("tuer"), zooming the plan to them
        ' first when needed.
        Dim pv As PropertyValue

        Try
            ' Earlier highlighting is cleared first so that only this person's access stays
            ' marked.
            cmdHervorhebungLoeschen.Enabled = True
            Dim tpvals As New Dictionary(Of String, PropertyValue)
            HervorhebungenLoeschen(tpvals)

            ' Throws when no person row is selected; the Catch below then shows the error.
            Dim drv As DataRowView = dgPersonal.SelectedRows.Item(0).DataBoundItem
            Dim sql As String = ""
            sql &= "select sonst.* " & vbNewLine
            sql &= ",isnull(tuer.ZU_RAUM_AUSSEN,fenster.ZU_RAUM_AUSSEN) as aussen,isnull(tuer.ZU_RAUM_INNEN,fenster.ZU_RAUM_INNEN) as innen" & vbNewLine
            sql &= "from T_SCHLM_ZUWEISUNG_TUER_SONST sonst" & vbNewLine
            sql &= "left join  T_SCHLM_ZUWEISUNG_ZYLINDER schl on sonst.ZYLINDER_NR = schl.ZYLINDER_NR and sonst.ANLAGEN_ID = schl.ANLAGEN_ID" & vbNewLine
            sql &= "left join T_SCHLM_ZUWEISUNG_PERSONAL pers on pers.SCHLUESSEL_NR = schl.SCHLUESSEL_NR" & vbNewLine
            sql &= "left join QRR_TUER tuer on tuer.RKV_ID = sonst.TUER_ID" & vbNewLine
            sql &= "left join QRR_FENSTER fenster on fenster.RKV_ID = sonst.TUER_ID" & vbNewLine
            sql &= " where sonst.anlagen_id=" & Me.cbSchliessanlage.SelectedValue & vbNewLine
            ' A row counts for the person when its firmenid equals the selected pnr or, when
            ' firmenid is null, when the key holder's PERSONAL_ID does; both are compared as
            ' nvarchar text, and quotes in pnr are doubled.
            sql &= " and isnull(convert(nvarchar(max),firmenid), convert(nvarchar(max),pers.PERSONAL_ID))='" & Replace(drv.Item("pnr").ToString, "'", "''") & "'" & vbNewLine

            Dim dt As DataTable = m_datasource.RunQuery(sql)
            If dt.Rows.Count > 0 Then
                Dim elemList As New List(Of String)
                For Each row As DataRow In dt.Rows
                    ' The first 14 characters of the door id are used as the plan element id;
                    ' Substring throws when the id is shorter.
                    Dim id As String = row.Item("tuer_id").ToString.Substring(0, 14)
                    ' Removing before adding keeps each id once, at the place of its last row: ids
                    ' A, B, A give the list B, A.
                    elemList.Remove(id)
                    elemList.Add(id)
                Next
                ' A null result is taken as no plan loaded; the list is non-empty here, since dt
                ' has at least one row.
                Dim flrIDs() As String = ObjectKeyProvider.GetFloorIds_FromROOMs_Arr()
                If flrIDs Is Nothing AndAlso elemList.Count > 0 Then

                    ' Loading the plan is optional; if the user says no, the highlighting below is
                    ' still published.
                    If MsgBox("Es ist kein Plan geladen" & vbNewLine & "Wollen Sie den Plan zu dieser Schließanlage laden?", vbQuestion + vbYesNo) = vbYes Then
                        FMCommon.ZoomToElement(elemList.Item(0), m_PlugInManager, "Schluesselmanagement")
                    End If
                ElseIf flrIDs IsNot Nothing AndAlso elemList.Count > 0 Then
                    ' When none of the floor ids is among the element ids (an empty array
                    ' included), the plan is zoomed to the first element.
                    Dim swPlanElementSelected As Boolean = False
                    'Array kann leer sein....
                    For Each flrID As String In flrIDs
                        If elemList.Contains(flrID) Then
                            swPlanElementSelected = True
                        End If
                    Next
                    If swPlanElementSelected = False Then
                        FMCommon.ZoomToElement(elemList.Item(0), m_PlugInManager, "Schluesselmanagement")

                    End If

                End If

                If Unterscheidung = "raum" Then

                    For Each row As DataRow In dt.Rows

                        'ACHTUNG! Im DataCollector Registriert & Regi14 Wert übergeben und anhand vom type des Layers erkennen ob Room oder Door
                        tpvals = New Dictionary(Of String, PropertyValue)

                        ' Each publish gets its own dictionary with one property, named after the
                        ' side of the door it marks.
                        pv = New PropertyValue("SM_Keyzugang", "Zugang", "Schlüsselzugang", "Schlüsselmanagement Zugang", "Schlüsselzugang Beschreibung", p_DataType)
                        tpvals.Add(pv.Name, pv)

                        tpvals = New Dictionary(Of String, PropertyValue)

                        pv = New PropertyValue("SM_Keyzugang(innen)", "Zugang(innen)", "Schlüsselzugang (innen)", "Schlüsselmanagement Zugang (innen)", "Schlüsselzugang Beschreibung (innen)", p_DataType)
                        tpvals.Add(pv.Name, pv)


                        ' The inner room gets the "(innen)" property and the outer room the
                        ' "(aussen)" property, each on its own channel.
                        PlugInManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan2", row.Item("innen").ToString, tpvals)

                        tpvals = New Dictionary(Of String, PropertyValue)
                        pv = New PropertyValue("SM_Keyzugang(aussen)", "Zugang(aussen)", "Schlüsselzugang (aussen)", "Schlüsselmanagement Zugang (aussen)", "Schlüsselzugang Beschreibung (aussen)", p_DataType)
                        tpvals.Add(pv.Name, pv)


                        PlugInManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan3", row.Item("aussen").ToString, tpvals)



                    Next
                    ' Each value is "display name;property name" and matches a PropertyValue built
                    ' above, which lets the coloring find the published property.
                    SessionService.Set("PropertyColor_SetColorProperty", "Schlüsselmanagement Zugang (innen);SM_Keyzugang(innen)")
                    SessionService.Set("PropertyColor_SetColorProperty", "Schlüsselmanagement Zugang (aussen);SM_Keyzugang(aussen)")
                    ' Coloring is switched on only after all rooms have been published.
                    SessionService.Set("PropertyColor_SetColoringOnOff", "True")

                ElseIf Unterscheidung = "tuer" Then
                    For Each row As DataRow In dt.Rows

                        'ACHTUNG! Im DataCollector Registriert & Regi14 Wert übergeben und anhand vom type des Layers erkennen ob Room oder Door
                        tpvals = New Dictionary(Of String, PropertyValue)

                        pv = New PropertyValue("SM_Keyzugang", "Zugang", "Schlüsselzugang", "Schlüsselmanagement Zugang", "Schlüsselzugang Beschreibung", p_DataType)
                        tpvals.Add(pv.Name, pv)

                        tpvals = New Dictionary(Of String, PropertyValue)

                        pv = New PropertyValue("SM_KeyzugangTuer", "ZugangTür", "Schlüsselzugang Tür", "Schlüsselmanagement Zugang Tür", "Schlüsselzugang Beschreibung Tür", p_DataType)
                        tpvals.Add(pv.Name, pv)

                        ' The full door or window id (not the 14-character element id) is sent on
                        ' the door channel.
                        PlugInManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMManTuer", row.Item("tuer_id").ToString, tpvals)

                    Next
                    SessionService.Set("PropertyColor_SetColorProperty", "Schlüsselmanagement Zugang Tür;SM_KeyzugangTuer")
                    SessionService.Set("PropertyColor_SetColoringOnOff", "True")

                Else
                    ' Reached only when Unterscheidung is neither "raum" nor "tuer"; the menu
                    ' handlers here pass only those two.
                    MsgBox("Keine gültige Zuweisung zu dieser Person vorhanden", vbInformation)
                End If
            Else
                ' Shown when the person has no assignment in the selected system.
                MsgBox("Keine gültige Zuweisung zu dieser Person vorhanden", vbInformation)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), " " & vbNewLine & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' mitgenommene schlüssel wieder ausggeben ksm-36
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <paramTagname="e"></paramTagname>
    ''' <remarks></remarks>
    Private Sub cmnuReservierteAusgeben_Click(sender As Object, e As EventArgs) Handles cmnuReservierteAusgeben.Click
        ' Issues the reserved keys of the selected person once the user confirms; a DBNull
        ' reservation flag counts as not reserved, so nothing happens.
        Try
            Dim drv As DataRowView = dgPersonal.SelectedRows.Item(0).DataBoundItem
            If Not IsDBNull(drv.Item("Reservierung")) AndAlso drv.Item("Reservierung") = True Then

                If MsgBox("Wollen Sie für die Person (" & drv.Item("ident").ToString & ") die Schlüssel ausgeben?", vbYesNo + vbQuestion) = vbYes Then

                    ' The person list is reloaded and success reported only when the data layer
                    ' returns True.
                    If DBLayer.ReservierungAusgabe(m_datasource, drv.Item("pnr").ToString, drv.Item("Personal_id").ToString) Then
                        FillSMPersonenliste()
                        MsgBox("Schlüssel erfolgreich ausgegeben", vbInformation)
                    End If
                End If
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Ausgeben der reservierten Schlüssel " & vbNewLine & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Wieder zurücknehmen der schlüssel
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <paramTagname="e"></paramTagname>
    ''' <remarks></remarks>
    Private Sub cmnuResEntfernen_Click(sender As Object, e As EventArgs) Handles cmnuResEntfernen.Click
        ' Removes the selected person's reservation once the user confirms, under the same
        ' reservation check as issuing.
        Try
            Dim drv As DataRowView = dgPersonal.SelectedRows.Item(0).DataBoundItem
            If Not IsDBNull(drv.Item("Reservierung")) AndAlso drv.Item("Reservierung") = True Then

                If MsgBox("Wollen Sie für die Person (" & drv.Item("ident").ToString & ") die Schlüssel zurückgeben/Reservierung entfernen?", vbYesNo + vbQuestion) = vbYes Then

                    If DBLayer.ReservierungEntfernen(m_datasource, drv.Item("pnr").ToString, drv.Item("Personal_id").ToString) Then
                        ' Both the person and the key list are reloaded so that the grids show the
                        ' state after removal.
                        FillSMPersonenliste()
                        FillSMSchluesselliste()
                        MsgBox("Reservierung erfolgreich entfernt", vbInformation)
                    End If
                End If
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Entfernen der Reservierung " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Import der Musiktheater Schlüssel
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <paramTagname="e"></paramTagname>
    ''' <remarks></remarks>
    Private Sub cmnSchluesselimportMusiktheater_Click(sender As Object, e As EventArgs) Handles cmnSchluesselimportMusiktheater.Click
        ' Imports cylinder-to-door assignments for the selected system from an Excel sheet opened
        ' through late-bound COM; xCel is declared outside the Try so the Catch can close Excel.
        Dim xCel = Nothing
        Dim Zylinder As String 'Zylindernr
        Try

            If MsgBox("Datenimport starten", vbQuestion + vbYesNo) = vbYes Then
                Dim Link As String = "C:\temp\EVV_Musiktheater_OnOffEinspielen.xls"

                If IO.File.Exists(Link) Then
                    xCel = CreateObject("Excel.Application")
                    xCel.Visible = True
                    xCel.Workbooks.Open(Link)
                    Dim wb As Object = xCel.Workbooks(1)
                    Dim ws As Object = xCel.Worksheets(1)
                    Dim rng As Object = ws.Range("A1")
                    Dim array As System.Array = ws.UsedRange.Value2

                    ' A fixed block is read into a 2-D array indexed (row, column) from 1, so b(6,
                    ' 5) is cell E6.
                    Dim b As System.Array = ws.Range("A1:BZ1000").Value2

                    ' Data starts in sheet row 6; column 5 holds the cylinder number, column 73
                    ' the door number and column 76 the room number.
                    Dim zeile As Integer = 6
                    Do While True

                        ' The first row with an empty cylinder cell ends the import.
                        If b(zeile, 5) Is Nothing Then

                            Exit Do
                        End If

                        ' An empty room cell reads as an empty room number.
                        Dim raumnr As String = b(zeile, 76) & ""
                        ' Zero-padded parts of the room number are shortened before the lookup,
                        ' e.g. "1.098" becomes "1.98"; Replace changes every occurrence.
                        If raumnr.Contains("098") Then
                            raumnr = raumnr.ToString.Replace("098", "98")
                        End If
                        If raumnr.Contains("099") Then
                            raumnr = raumnr.ToString.Replace("099", "99")
                        End If
                        Dim tuernr As String = b(zeile, 73)

                        Dim sql As String = ""
                        sql &= "select rkv_id ," & vbNewLine
                        ' The room number is the text after "Raum:" up to the next '\n', with
                        ' commas turned into periods; T-SQL does not treat the backslash as an
                        ' escape, so '\n' here is two characters.
                        sql &= "  REPLACE(CASE charindex('Raum:', T_ITEMS_AREA.ATTRIBUTES, 0) WHEN 0 THEN '' ELSE SUBSTRING(T_ITEMS_AREA.ATTRIBUTES, charindex('Raum:', " & vbNewLine
                        sql &= "                      T_ITEMS_AREA.ATTRIBUTES, 0) + 5, charindex('\n', T_ITEMS_AREA.ATTRIBUTES, charindex('Raum:', T_ITEMS_AREA.ATTRIBUTES, 0) + 5) - (charindex('Raum:', " & vbNewLine
                        sql &= "                      T_ITEMS_AREA.ATTRIBUTES, 0) + 5)) END, ',', '.') AS raumnr," & vbNewLine
                        ' The door number is read the same way from the text after "Nummer:".
                        sql &= "  REPLACE(CASE charindex('Nummer:', T_ITEMS_AREA.ATTRIBUTES, 0) WHEN 0 THEN '' ELSE SUBSTRING(T_ITEMS_AREA.ATTRIBUTES, charindex('Nummer:', " & vbNewLine
                        sql &= "                      T_ITEMS_AREA.ATTRIBUTES, 0) + 7, charindex('\n', T_ITEMS_AREA.ATTRIBUTES, charindex('Nummer:', T_ITEMS_AREA.ATTRIBUTES, 0) + 7) - (charindex('Nummer:', " & vbNewLine
                        sql &= "                      T_ITEMS_AREA.ATTRIBUTES, 0) +7)) END, ',', '.') AS tuernr" & vbNewLine
                        sql &= "from t_items_area" & vbNewLine
                        ' Only items without an END_DATE are searched.
                        sql &= " where gewerk_id=47  and END_DATE is null" & vbNewLine
                        sql &= " and   REPLACE(CASE charindex('Raum:', T_ITEMS_AREA.ATTRIBUTES, 0) WHEN 0 THEN '' ELSE SUBSTRING(T_ITEMS_AREA.ATTRIBUTES, charindex('Raum:', " & vbNewLine
                        sql &= "                   T_ITEMS_AREA.ATTRIBUTES, 0) + 5, charindex('\n', T_ITEMS_AREA.ATTRIBUTES, charindex('Raum:', T_ITEMS_AREA.ATTRIBUTES, 0) + 5) - (charindex('Raum:', " & vbNewLine
                        sql &= "                    T_ITEMS_AREA.ATTRIBUTES, 0) + 5)) END, ',', '.') = '" & Replace(raumnr, "'", "''") & "'" & vbNewLine
                        sql &= "" & vbNewLine
                        sql &= "and    REPLACE(CASE charindex('Nummer:', T_ITEMS_AREA.ATTRIBUTES, 0) WHEN 0 THEN '' ELSE SUBSTRING(T_ITEMS_AREA.ATTRIBUTES, charindex('Nummer:', " & vbNewLine
                        sql &= "                      T_ITEMS_AREA.ATTRIBUTES, 0) + 7, charindex('\n', T_ITEMS_AREA.ATTRIBUTES, charindex('Nummer:', T_ITEMS_AREA.ATTRIBUTES, 0) + 7) - (charindex('Nummer:', " & vbNewLine
                        sql &= "                      T_ITEMS_AREA.ATTRIBUTES, 0) +7)) END, ',', '.') = '" & Replace(tuernr, "'", "''") & "'" & vbNewLine

                        Dim dt2 As DataTable = m_datasource.RunQuery(sql)
                        ' Rows whose room and door numbers match no item are skipped without an
                        ' insert.
                        If dt2.Rows.Count > 0 Then


                            Zylinder = b(zeile, 5) 'Zylindernr
                            Dim suffix As String = "___"
                            Dim anlagenid As Integer = Me.cbSchliessanlage.SelectedValue
                            ' Checks whether this cylinder number is already assigned in the
                            ' selected system.
                            Dim itemsql As String = "select zylinder_nr from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr='" & Replace(Zylinder, "'", "''") & "' and anlagen_Id=" & anlagenid

                            Dim dti As DataTable = m_datasource.RunQuery(itemsql)
                            If dti.Rows.Count > 0 Then


                                'schauen ob zylinder vorkommt ist das der fall überprüfen ob schon mit "___" getrennt vorkommt
                                Dim itemsql2 As String = "select zylinder_nr from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr  like '" & Replace(Zylinder, "'", "''") & suffix.Replace("_", "[_]") & "%' and anlagen_id=" & anlagenid & " order by id desc "
                                Dim dti2 As DataTable = m_datasource.RunQuery(itemsql2)
                                If dti2.Rows.Count > 0 Then

                                    Dim item As String = dti2.Rows(0).Item("zylinder_nr").ToString
                                    Dim liste() As String
                                    Dim anzwert As Integer
                                    ' The last piece after the split is the running number: with a
                                    ' newest entry of "Z1___3", "3" + 1 gives 4 and the new number
                                    ' is "Z1___4".
                                    liste = item.Split(suffix)
                                    If liste.Length > 1 Then

                                        anzwert = liste.Length
                                        Zylinder = Zylinder & suffix & liste(anzwert - 1) + 1
                                    End If

                                Else
                                    ' The first repeat of a cylinder number gets the suffix
                                    ' "___1".
                                    Zylinder = Zylinder & suffix & "1"
                                End If

                            End If


                            ' The assignment is stored with the possibly suffixed cylinder number,
                            ' the first matching item's rkv_id and the system id.
                            Dim im As New InsertUpateManager(m_datasource, "T_SCHLM_ZUWEISUNG_TUER_SONST")
                            im.AddDataParameter("zylinder_nr", Zylinder)
                            im.AddDataParameter("tuer_id", dt2.Rows(0).Item("rkv_id").ToString)
                            im.AddDataParameter("anlagen_id", Me.cbSchliessanlage.SelectedValue)
                            im.PerformInsert()
                        End If

                        zeile = zeile + 1
                        ' The array covers only rows 1 to 1000, so the loop stops there even when
                        ' column 5 is still filled.
                        If zeile > 1000 Then
                            Exit Do

                        End If
                    Loop
                    xCel.Quit()
                    MsgBox("Import erfolgreich", vbInformation)
                Else
                    MsgBox("Importfile ist nicht vorhanden ", vbInformation)

                End If
            End If
        Catch ex As Exception
            ' Closes Excel when it was started before the error, so no Excel instance is left
            ' open.
            If xCel IsNot Nothing Then
                xCel.Quit()
            End If
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Import " & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrint.Click
        Try
            Me.cmsPrinter.Show(sender, SmMain.Doc, SmMain.Doc)
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Bericht_Zuweisung_pro_Tür ksm-34"

    ''' <summary>
    ''' Runs the assignment report for the doors or windows held in m_TuerIDSReport within the
    ''' selected system.
    ''' </summary>
    Private Sub cmnuTuerZuweisung_Click(sender As Object, e As EventArgs) Handles cmnuTuerZuweisung.Click
        Try

            Dim roles() As String = {"000000-000-000"}

            Dim basepath As String = PlugInManager.ReportsPath
            ' The report is opened in parameter mode with direct output, on the plug-in's
            ' connection and under the current user's name.
            Dim report As TORTERIO.BLL.DRARALIO.FReports = _
                                    New TORTERIO.BLL.DRARALIO.FReports(basepath, _
                                                    "SMDirekt",
                                                    roles,
                                                    m_datasource.Connection,
                                                    "",
                                                    DRARALIOSecurityProvider.CurrentUser.Name,
                                                    TORTERIO.BLL.DRARALIO.ReportWindowStyle.ParameterizeReports,
                                                    TORTERIO.BLL.DRARALIO.EnumReportAusgabe.directAusgabe)
            report.Filter = TORTERIO.BLL.DRARALIO.FReports.FilterScope.None

            '@tuerID-Parameter überprüfen

            If m_TuerIDSReport <> String.Empty Then
                ' Both SQL parameters are filled from this view: the selected system id and the
                ' stored door id string.
                report.SQLParameters.Add("@anlagenID", Me.cbSchliessanlage.SelectedValue)
                report.SQLParameters.Add("@tuerIDs", m_TuerIDSReport)

                ' The report is preselected and report choice is locked, so only this report can
                ' run from here.
                report.SelectedReport = "Zuweisungsübersicht"
                report.SelectReportEnabled = False

                report.Show()
                report.RunReport()
            Else
                ' With no stored door ids the report is not started, and the user is asked to pick
                ' a door or window in the plan first.
                MsgBox("Bericht kann nicht ausgeführt werden." & vbNewLine & "Bitte wählen Sie im Plan eine Tür/Fenster aus und führen Sie den Bericht erneut aus.", MsgBoxStyle.Exclamation)
            End If


        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Bericht " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
