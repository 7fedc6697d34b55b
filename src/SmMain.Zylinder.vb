' Handles the cylinder part of the key-management control. Clicks in dgZylinder open edit, info,
' key-assignment, copy, document and door-removal dialogs, or assign the current map selection to
' a cylinder. dgTuerZylinder lists those door assignments and deletes them. Data actions are
' scoped to the value selected in cbSchliessanlage. After a change, the handlers reload the lists
' through FillSMZylinderliste and FillDgTuerZylinder and call m_DataProvider.PublishIntern.
' Assignments and deletions are logged through DBLayer.InsertHistorie and InsertHistorieErweitert,
' and several handlers close the shared m_datasource connection in Finally blocks.
Imports System.Windows.Forms
Imports TORTERIO.XMLStructure
Imports System.Collections.Generic
Imports TORTERIO.Plugin
Imports System.Data
Imports System.Linq
Imports TORTERIO.RKVView.BLL
Imports TORTERIO.Schluesselmanagement

Partial Public Class SmMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC


    ''' <summary>
    ''' Dispatches on the name of the clicked column. Any exception is caught without a message, and
    ''' the Finally closes m_datasource even after the Exit Sub branches below, because Finally runs
    ''' on Exit Sub too.
    ''' </summary>
    Private Sub dgZylinder_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgZylinder.CellContentClick
        Try
            ' Header cells (row -1) and row-header cells (column -1) are ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim row As DataGridViewRow = dgZylinder.Rows(e.RowIndex)
                ' The clicked cylinder's id and the grid's first visible row are kept in fields
                ' before any branch below reloads the grid.
                m_LastSelected_Id_Zyl = CInt(row.Cells(colZAutoId.Name).Value)
                m_FirstVisibleRowIndex_Zyl = dgZylinder.FirstDisplayedScrollingRowIndex

                Select Case dgZylinder.Columns(e.ColumnIndex).Name
                    Case colZylName.Name
                        ' Opens the editor in Bearbeiten mode for this row's auto id. Only an OK
                        ' result triggers the reload of both grids and the publish.
                        Dim tform As New SMZylinderEdit(m_datasource, ModeEnum.Bearbeiten, row.Cells("colZautoId").Value.ToString, cbSchliessanlage.SelectedValue)
                        Dim f As Form = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, tform, FormBorderStyle.FixedDialog)
                        If f.ShowDialog(Me) = DialogResult.OK Then
                            FillSMZylinderliste()
                            FillDgTuerZylinder()
                            m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)

                        End If

                    Case colEditZylinder.Name

                        ' Shows the cylinder info window without blocking, owned by this control.
                        ' Its SetTuerID event is routed to ZoomToRKVID, so choosing a door there
                        ' zooms the map.
                        Dim sfm As New SMZylAnzeige(m_datasource, row.Cells("colZylinderNr").Value.ToString, cbSchliessanlage.SelectedValue)
                        ' Closes the window opened earlier before m_FormZylzuw is replaced, and
                        ' m_UnterscheidungZoom records that the open window is the cylinder one.
                        SchliessenFenster()
                        m_UnterscheidungZoom = "Zyl"
                        m_FormZylzuw = sfm
                        m_FormZylzuw.Text = "Information zum Zylinder"
                        AddHandler m_FormZylzuw.SetTuerID, AddressOf ZoomToRKVID
                        m_FormZylzuw.Show(Me)

                    Case colZuweisen.Name
                        'Zylinder zuweisen
                        Dim sfm As New SMSchluesselZylinder(m_datasource, row.Cells("colZautoId").Value.ToString, cbSchliessanlage.SelectedValue)

                        ' The wrapper is created as FixedDialog and then made sizable without an
                        ' icon. On OK only the cylinder list is refilled, not the door grid.
                        Dim f As Form = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, sfm, FormBorderStyle.FixedDialog)
                        f.FormBorderStyle = FormBorderStyle.Sizable
                        f.ShowIcon = False
                        If f.ShowDialog(Me) = DialogResult.OK Then
                            FillSMZylinderliste()
                            m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)

                        End If

                    Case colZylTuer.Name

                        ' The capacity zyl_anzahl is read by the row's auto id, while the count of
                        ' existing door assignments is keyed by cylinder number within the
                        ' selected system.
                        Dim DRAnzZylinder As DataRow = m_datasource.RunQuery("select zyl_anzahl from t_schlm_zylinder where id='" & row.Cells("colZautoId").Value.ToString.Replace("'", "''") & "'").Rows(0)
                        Dim DRanzzugeord As DataRow = m_datasource.RunQuery("select count(zylinder_nr) as cnt from t_schlm_zuweisung_tuer_sonst where zylinder_nr='" & row.Cells("colZylinderNr").Value.ToString.Replace("'", "''") & "'  " & " and anlagen_id=" & cbSchliessanlage.SelectedValue).Rows(0)

                        ' Both values are compared as text. For example, zyl_anzahl 3 with 3
                        ' assignments blocks further assignment here, while 2 of 3 goes on to the
                        ' selection and ZylinderTuerZuweisen repeats the check against the number
                        ' of selected ids.
                        If DRAnzZylinder("zyl_anzahl").ToString = DRanzzugeord("cnt").ToString Then
                            MsgBox("Es könne keine Zylinder mehr vergeben werden!", MsgBoxStyle.Exclamation)
                        Else
                            Dim tStrSelectedRKVIds As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLIn("FENSTERFLAECHE")

                            ' Each step joins the list so far with one more selection source and
                            ' drops empty parts. For example, an empty window list joined with
                            ' door ids "7,8" gives "7,8", not ",7,8".
                            tStrSelectedRKVIds = String.Join(",", {tStrSelectedRKVIds, TORTERIO.BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLIn("TÜREN")}.Where(Function(ids) ids <> ""))

                            tStrSelectedRKVIds = String.Join(",", {tStrSelectedRKVIds, TORTERIO.BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLInByGewerkID("51,63,127,4001")}.Where(Function(ids) ids <> ""))
                            If tStrSelectedRKVIds <> "" Then
                                If (MsgBox("Wollen Sie die ausgewählten Türen/Fenster/versperrbare Möbel wirklich dem Zylinder zuweisen?", MsgBoxStyle.Information + MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then

                                    ' PublishIntern is called both before and after the
                                    ' assignment. ZylinderTuerZuweisen also publishes itself when
                                    ' it inserted at least one row.
                                    m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)
                                    ZylinderTuerZuweisen(row.Cells("colZylinderNr").Value.ToString, tStrSelectedRKVIds)
                                    FillSMZylinderliste()
                                    FillDgTuerZylinder()
                                    m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)

                                End If
                            Else
                                MsgBox("Keine Zuweisung möglich, da keine Türen/Fenster ausgewählt wurden!", MsgBoxStyle.Critical)
                            End If
                        End If


                    Case colZylTuerDelete.Name

                        Dim tform As New SMZylinderTuerDelete(m_datasource, row.Cells("colZylinderNr").Value.ToString, cbSchliessanlage.SelectedValue)
                        Dim f As Form = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, tform, FormBorderStyle.FixedDialog)
                        If f.ShowDialog(Me) = DialogResult.OK Then
                            FillSMZylinderliste()
                            FillDgTuerZylinder()
                            m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)
                        End If


                    ' Deletion is refused while the cylinder is still assigned to a door, window
                    ' or furniture item, or still has keys. Both checks use the selected system.
                    Case coZylinderDel.Name

                        'delete zylinder
                        Dim l_sZylinderNr As String = row.Cells("colZylinderNr").Value.ToString
                        'check ob zylinder unabhängig einer tür ist
                        Dim dt As DataTable = m_datasource.RunQuery("select zylinder_nr from t_schlm_zuweisung_tuer_sonst where zylinder_nr='" & l_sZylinderNr.Replace("'", "''") & "' and anlagen_id=" & cbSchliessanlage.SelectedValue)
                        If dt.Rows.Count > 0 Then
                            MsgBox("Der Zylinder ist noch einer Tür/Fenster/Möbel zugeordnet!", MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                        dt = m_datasource.RunQuery("select zylinder_nr from t_schlm_zuweisung_zylinder where zylinder_nr='" & l_sZylinderNr.Replace("'", "''") & "' and anlagen_id=" & cbSchliessanlage.SelectedValue)
                        If dt.Rows.Count > 0 Then
                            MsgBox("Dem Zylinder sind noch Schlüssel zugewiesen!", MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If

                        If MsgBox("Wollen Sie den Zylinder wirklich löschen?", MsgBoxStyle.Question + vbYesNo) = MsgBoxResult.Yes Then
                            ' The grid row is removed and the list refilled only when
                            ' DBLayer.DelZylinder reports success.
                            If DBLayer.DelZylinder(m_datasource, l_sZylinderNr, cbSchliessanlage.SelectedValue) = True Then
                                dgZylinder.Rows.Remove(row)
                                FillSMZylinderliste()
                            End If
                        End If


                    Case colZylinderKopieren.Name


                        ' The copy dialog is modal, and the list is refilled whatever result it
                        ' returns.
                        Dim tSMZylZylinderKopieren As New GarlaRen.SMZylZylinderKopieren(m_datasource, row.Cells("colZylinderNr").Value.ToString(), cbSchliessanlage.SelectedValue, row.Cells("colZylName").Value.ToString)
                        tSMZylZylinderKopieren.StartPosition = FormStartPosition.CenterParent
                        tSMZylZylinderKopieren.ShowDialog()
                        FillSMZylinderliste()

                    Case colDokumenteZylinder.Name

                        ' Write access to the documents is granted if either the project-dependent
                        ' policy or the application policy allows writing.
                        Dim secPolProject As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, m_rkvid)
                        Dim secPolApp As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedName)
                        ' The document key is the bound row's Lieg_ID, a dash and the auto id. For
                        ' example, Lieg_ID 12 and id 345 give "12-345".
                        Dim tFDoc As New TORTERIO.BLL.DRARALIO.FDoc(m_datasource, m_PlugInManager, DocCat, DocZyl, row.DataBoundItem("Lieg_ID") & "-" & row.Cells("colZAutoId").Value, secPolProject.AllowWrite Or secPolApp.AllowWrite)
                        tFDoc.DocServerPath = TORTERIO.PropertyService.Get(Of String)("RKVView.Documents.DocServerPath", "L:\RKVView_Dokumente")
                        tFDoc.DocServerVerifyPath = TORTERIO.PropertyService.Get(Of String)("RKVView.Documents.DocServerVerifyPath", "L:\RKVView_Dokumente\Verify")
                        tFDoc.DocServerTimeOut = TORTERIO.PropertyService.Get(Of Integer)("RKVView.Documents.Timeout", 120)
                        tFDoc.DocServerUse = TORTERIO.PropertyService.Get(Of Boolean)("RKVView.Documents.UseDocServer", True)

                        tFDoc.ShowDialog()
                        tFDoc.Dispose()

                        ' After the document dialog is disposed, the whole view is reloaded
                        ' through the reload button's handler.
                        cmdReload_Click(Me, Nothing)

                End Select
            End If

        Catch ex As Exception
        Finally
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only a header click on colZylinderNr sorts. The grid's DataSource must be a DataView;
    ''' otherwise the cast throws and the exception is swallowed.
    ''' </summary>
    Private Sub dgZylinder_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgZylinder.ColumnHeaderMouseClick
        Try
            If e.RowIndex = -1 AndAlso dgZylinder.Columns(e.ColumnIndex).Name = "colZylinderNr" Then

                Dim dv As DataView
                dv = CType(dgZylinder.DataSource, DataView)
                ' The first click sorts ascending, and later clicks toggle.
                ' Sorting uses zylinderSort, not the displayed number.
                If m_SortZylinder = "DESC" Then

                    ' m_SortZylinder holds the direction last applied, and each click applies the
                    ' other one.
                    dv.Sort = "zylinderSort ASC"
                    m_SortZylinder = "ASC"

                Else

                    dv.Sort = "zylinderSort DESC"
                    m_SortZylinder = "DESC"

                End If

            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the cylinder assignments of the doors selected on the map in dgTuerZylinder, and hides
    ''' that grid when nothing usable is selected.
    ''' </summary>
    Public Sub FillDgTuerZylinder()
        Try


            ' Only one selection source is used: ids of gewerk 47 first, then gewerk 46
            ' (tStrSelectedRKVIdsFenster), and only when both are empty the group 51,63,127,4001.
            Dim tStrSelectedRKVIds As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLInByGewerkID(47)
            Dim tStrSelectedRKVIdsFenster As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLInByGewerkID(46)
            Dim tStrSelectedRKVIdsMoebel As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLInByGewerkID("51,63,127,4001")
            If tStrSelectedRKVIds = String.Empty Then
                tStrSelectedRKVIds = tStrSelectedRKVIdsFenster
            End If
            If tStrSelectedRKVIds = String.Empty Then
                tStrSelectedRKVIds = tStrSelectedRKVIdsMoebel
            End If
            ' A result of two quote characters alone is treated the same as an empty selection.
            If tStrSelectedRKVIds = "''" Then
                tStrSelectedRKVIds = ""
            End If
            ' The grid is shown only when the id list is non-empty and at least DocZyl characters
            ' long, since Substring(0, DocZyl) below needs that many characters.
            If tStrSelectedRKVIds <> "" AndAlso tStrSelectedRKVIds.Length >= DocZyl Then
                dgTuerZylinder.Visible = True
                Dim tRKVIDArray As String() = tStrSelectedRKVIds.Split(CChar(","))


                ' dgSelectedTueren is bound to DBLayer.SelectInnenAussen for the same id list. The
                ' fourth argument is the first DocZyl characters of that list followed by a quote.
                dgSelectedTueren.DataSource = DBLayer.SelectInnenAussen(m_datasource, cbSchliessanlage.SelectedValue, tStrSelectedRKVIds, tStrSelectedRKVIds.Substring(0, DocZyl) & "'", False)


                Dim tAbfrageString As String = " SELECT   qrr_raum.tuersnr,qrr_raum.raumbuchnummer as rbnr, " _
                                                     & " T_SCHLM_ZYLINDER.ZYL_NAME , T_SCHLM_ZUWEISUNG_TUER_SONST.ZYLINDER_NR , T_SCHLM_ZUWEISUNG_TUER_SONST.TUER_ID  ,T_SCHLM_ZUWEISUNG_TUER_SONST.id" & vbCrLf
                tAbfrageString &= ",rkv.getattvalue(attributes,'Tuernummer:') as Tuernummer,'' as Tuer_idAnzeige" & vbCrLf

                tAbfrageString &= " FROM T_SCHLM_ZYLINDER RIGHT JOIN T_SCHLM_ZUWEISUNG_TUER_SONST ON T_SCHLM_ZYLINDER.ZYLINDER_NR = T_SCHLM_ZUWEISUNG_TUER_SONST.ZYLINDER_NR " & vbCrLf
                tAbfrageString &= " left join qrr_raum on qrr_raum.rkv_id =  T_SCHLM_ZUWEISUNG_TUER_SONST.TUER_ID " & vbCrLf
                tAbfrageString &= "left join T_ITEMS_AREA  on T_ITEMS_AREA.RKV_ID=t_schlm_zuweisung_tuer_sonst.TUER_ID and (GEWERK_ID = 47 or gewerk_id = 46) and END_DATE is null" & vbCrLf
                ' The id list is pasted straight into the IN clause. The WHERE condition also
                ' requires the assignment and the cylinder to share the selected system id.
                tAbfrageString &= " where T_SCHLM_Zylinder.anlagen_id = t_schlm_zuweisung_tuer_sonst.anlagen_id and T_SCHLM_Zylinder.anlagen_id =" & cbSchliessanlage.SelectedValue & " and T_SCHLM_ZUWEISUNG_TUER_SONST.TUER_ID in(" & tStrSelectedRKVIds & ")"

                Dim dt As DataTable = m_datasource.RunQuery(tAbfrageString)
                dgTuerZylinder.DataSource = dt

                ' Tuer_idAnzeige starts as an empty column and is filled after binding. The bound
                ' DataTable passes the changes on to the grid.
                For Each dr As DataRow In dt.Rows
                    ' Shows the door number attribute when present and falls back to the raw
                    ' tuer_id. For example, id 1001 without a number shows "1001", and with number
                    ' "T-12" shows "T-12".
                    If dr("Tuernummer").ToString = String.Empty Then
                        dr("tuer_idAnzeige") = dr("tuer_id").ToString
                    Else
                        dr("tuer_idAnzeige") = dr("tuernummer").ToString
                    End If
                Next

            Else
                dgTuerZylinder.Visible = False
            End If


        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SmMain), "Fehler beim Laden der Tür/Zylinderliste " & vbCrLf + ex.Message, ex)
        Finally
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one assignment row per id in tStrSelectedRKVIds for ZylinderNr in the selected
    ''' system, after a capacity check. Any failure, including a missing cylinder row at Rows(0),
    ''' ends in the generic error box, and the connection is closed in Finally.
    ''' </summary>
    Private Sub ZylinderTuerZuweisen(ByVal ZylinderNr As String, ByVal tStrSelectedRKVIds As String)
        Try
            Dim tRKVIDArray As Array

            Dim tdr As DataRow
            Dim tAnzTueren As Object = AnzSelTueren(tStrSelectedRKVIds)
            tdr = m_datasource.RunQuery("select zyl_anzahl from t_schlm_zylinder where zylinder_nr='" & ZylinderNr.Replace("'", "''") & "' and anlagen_id =" & cbSchliessanlage.SelectedValue).Rows(0)
            ' This count is the only query here built with parameters; the others concatenate
            ' escaped strings.
            Dim tAnzZugeordnet As Object = m_datasource.RunQuery("select count(zylinder_nr) as cnt from t_schlm_zuweisung_tuer_sonst where zylinder_nr=@zylnr and anlagen_id=@anlagenid", m_datasource.GetNewParameter("@zylnr", ZylinderNr), m_datasource.GetNewParameter("@anlagenid", cbSchliessanlage.SelectedValue)).Rows(0)("cnt")
            ' The comma count plus one is the number of selected ids, e.g. three ids give two
            ' commas, so 3 plus the doors already assigned is checked against zyl_anzahl. A
            ' selection above that number is rejected before any insert.
            If tAnzTueren + 1 + tAnzZugeordnet > tdr("zyl_anzahl").ToString Then
                MsgBox("Sie haben zuviele Türen ausgewählt!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            tRKVIDArray = tStrSelectedRKVIds.Split(CChar(","))

            Dim tZuweisung As String = "nein"
            For Each tRKVIDItem As String In tRKVIDArray
                ' Checks whether this exact cylinder and door pair already exists. If it does, the
                ' user decides whether to insert it again, so duplicates are possible by choice.
                Dim tStrQuery As String = "select count(zylinder_nr) as cnt from t_schlm_zuweisung_tuer_sonst where zylinder_nr='" & ZylinderNr.Replace("'", "''") _
                                          & "' and tuer_id=" & tRKVIDItem _
                                          & " and anlagen_id=" & cbSchliessanlage.SelectedValue
                Dim dr As DataRow = m_datasource.RunQuery(tStrQuery).Rows(0)
                Dim tMachIt As Boolean = False
                If dr("cnt") > 0 Then
                    If (MsgBox("Der Tür(" + tRKVIDItem + ") oder dem Fenster wurde der Zylinder(" + ZylinderNr + ") bereits zugeordnet!" _
                            + vbNewLine + "Wollen Sie den Zylinder trotzdem zuordnen? ", MsgBoxStyle.Information + MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then
                        tMachIt = True
                    Else
                        tMachIt = False
                    End If
                Else
                    tMachIt = True
                End If
                If tMachIt Then
                    Dim tStrInsert As String = "insert into t_schlm_zuweisung_tuer_sonst(zylinder_nr,tuer_id,anlagen_id)" _
                                               & "values('" & ZylinderNr.Replace("'", "''") & "'," & tRKVIDItem & "," & cbSchliessanlage.SelectedValue & ")"
                    m_datasource.ExcecuteNonQuery(tStrInsert)
                    ' tZuweisung turns to "ja" on the first insert. Only then is the success
                    ' message shown and the data published, so declining every duplicate ends
                    ' silently.
                    tZuweisung = "ja"
                    DBLayer.InsertHistorie("", "", m_datasource, "", cbSchliessanlage.SelectedValue, "Zylinderzuweisung zu Tür/Fenster", Now, False, 0, "", "Zylindernr.: " & ZylinderNr, "Zuweisung zur RKV_ID: " & tRKVIDItem)
                    ' The extended history stores the door id with its quote characters removed.
                    DBLayer.InsertHistorieErweitert(m_datasource, cbSchliessanlage.SelectedValue, "Zylinder/Tür", "Zuweisung", ZylinderNr, "", tRKVIDItem.ToString.Replace("'", ""), "")

                End If
            Next
            If tZuweisung = "ja" Then
                MsgBox("Zylinder wurde zugewiesen", MsgBoxStyle.Information)
                m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)


            End If
        Catch ex As Exception
            MsgBox("Fehler beim Zuweisen von Zylinder zu einer Tür", MsgBoxStyle.Critical)
        Finally
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one door assignment by the id of the bound DataRowView, writes both history records,
    ''' and refreshes the cylinder list, whose assignment counts change. Errors show a fixed message
    ''' box.
    ''' </summary>
    Private Sub dgTuerZylinder_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTuerZylinder.CellContentClick
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim row As DataGridViewRow = dgTuerZylinder.Rows(e.RowIndex)

                Select Case dgTuerZylinder.Columns(e.ColumnIndex).Name
                    Case colDelZuweisung.Name
                        If MsgBox("Wollen Sie die Zuweisung wirklich löschen!", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Dim drv As DataRowView = row.DataBoundItem
                            Dim tStrDelete As String = "delete from t_schlm_zuweisung_tuer_sonst where id=" & drv("id")
                            m_datasource.ExcecuteNonQuery(tStrDelete)
                            DBLayer.InsertHistorie("", "", m_datasource, "", cbSchliessanlage.SelectedValue, "Löschen der Zuweisung einer Tür/Fenster", Now, False, 0, "", "Zylindernr.:" & row.Cells("colZylZylinderID").Value.ToString, "Zylinderzuweisung von RKV_ID:" & row.Cells("colZylTuerID").Value.ToString & " entfernt")
                            DBLayer.InsertHistorieErweitert(m_datasource, cbSchliessanlage.SelectedValue, "Zylinder/Tür", "Zylinder entfernt", row.Cells("colZylZylinderID").Value.ToString, "", row.Cells("colZylTuerID").Value.ToString, "")
                            ' The row is removed from the grid directly instead of re-running
                            ' FillDgTuerZylinder.
                            dgTuerZylinder.Rows.Remove(row)
                            FillSMZylinderliste()
                            m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)


                        End If


                End Select
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Zuweisung", MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Despite its name, this handles CellMouseDown. Only a right click on a data row stores its
    ''' tuer_id in m_RkvIDTuer; left clicks and header clicks leave it unchanged.
    ''' </summary>
    Private Sub dgTuerZylinder_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgTuerZylinder.CellMouseDown
        Try
            If e.RowIndex >= 0 Then
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    Dim drv As DataRowView = dgTuerZylinder.Rows(e.RowIndex).DataBoundItem
                    m_RkvIDTuer = drv("tuer_id")
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Counts the commas in the id list by comparing each one-character slice. For example, "1,2,3"
    ''' gives 2, and an empty list gives 0 because the loop runs from 1 to 0.
    ''' </summary>
    Public Function AnzSelTueren(ByVal tStrSelectedRKVIds As Object)
        Dim Anz As Integer = 0
        Dim teil As String
        Dim trennz As String = ","

        For i As Integer = 1 To Len(tStrSelectedRKVIds) - Len(trennz) + 1

            teil = UCase$(Mid$(tStrSelectedRKVIds, i, Len(trennz)))
            If teil = UCase$(trennz) Then
                Anz = Anz + 1
            End If
        Next i

        Return Anz
    End Function

    ''' <summary>
    ''' Dispatches the context menu by item text. "Hinzufügen" opens an empty editor in Neu mode,
    ''' and the menu is closed before the modal dialog appears.
    ''' </summary>
    Private Sub add_zylinder_Click(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmnuSMZ.ItemClicked

        Try
            If e.ClickedItem.Text = "Hinzufügen" Then
                Dim tform As New SMZylinderEdit(m_datasource, ModeEnum.Neu, "", cbSchliessanlage.SelectedValue)
                Dim f As Form = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, tform, FormBorderStyle.FixedDialog)
                cmnuSMZ.Close()
                If f.ShowDialog(Me) = DialogResult.OK Then
                    ' The list is refilled only when the new cylinder was saved with OK.
                    FillSMZylinderliste()
                End If
            ElseIf e.ClickedItem.Text = "Suchen" OrElse e.ClickedItem.Text = "Türliste" OrElse e.ClickedItem.Text = "" Then

            Else
                'Einzelne Elemente suchen
                TORTERIO.BLL.FMCommon.ZoomToElement(CStr(e.ClickedItem.Tag), m_PlugInManager, "Schlüsselmanagement")
            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SmMain), "Fehler " + vbNewLine + ex.Message, ex)
        End Try
    End Sub

End Class
