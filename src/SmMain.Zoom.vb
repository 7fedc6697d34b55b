' Handles navigation from a locking system's cylinders and doors to the matching objects in the
' drawing. A door's RKV ID is resolved to a drawing path through the plug-in manager. If that
' drawing is not the current one, it is opened and polled until it has loaded. The graph objects
' are then scanned for the same RKV ID, and the match is zoomed and selected. The door list window
' reports chosen doors back through its SetTuerID event. m_UnterscheidungZoom selects which child
' window's pTuerID the parameterless ZoomToRKVID overload reads.
Option Explicit On

Imports TORTERIO.LogHandler
Imports System.Windows.Forms
Imports TORTERIO.BO
Imports TORTERIO.BLL.Common
Imports TORTERIO.Interfaces
Imports System.Threading
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.BLL
Imports TORTERIO.PlugInLib
Imports TORTERIO.FMSecurity.Security
Imports TORTERIO.BO.Conversion
Imports TORTERIO.BLL.FMManageXML

Partial Public Class SmMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    ''' <summary>
    ''' Zooms to the door held in m_RkvIDTuer by the same steps as ZoomToRKVID(String), but does
    ''' nothing visible when no drawing path is found.
    ''' </summary>
    Private Sub ZoomZurTuerFensterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomZurTuerFensterToolStripMenuItem.Click

        Try
            ' Only the first 14 characters of the door's RKV ID are used to look up the drawing
            ' path; a shorter ID throws, and the Catch logs it and ends the click.
            Dim pDw_pfad As String = CType(TORTERIO.PlugInLib.PlugInManager.QueryInformation("rkvid:" & m_RkvIDTuer.Substring(0, 14), "FMS Baum", "Schluesselmanagement"), String)
            If pDw_pfad <> String.Empty Then
                ' Comparing against the current XML's DWF path avoids reopening a drawing that is
                ' already loaded.
                If FMCommon.GetDWFPath(XMLDoc.CurrentXMLDoc.XMLPath) <> pDw_pfad Then
                    PlugInManager.OpenDrawing(pDw_pfad)
                    ' Polls every 50 ms and pumps messages with DoEvents so the drawing can finish
                    ' opening before its graph objects are searched; after 30 seconds it stops waiting.
                    Dim wartenBis As Date = Now.AddSeconds(30)
                    While FMCommon.GetDWFPath(XMLDoc.CurrentXMLDoc.XMLPath) <> pDw_pfad AndAlso Now < wartenBis
                        Application.DoEvents()
                        Thread.Sleep(50)
                    End While
                End If
                ' The match is on the full RKV ID, not the 14-character prefix. Return stops at
                ' the first hit. If nothing matches, for example because the wait timed out before
                ' the drawing loaded, the click ends without feedback.
                For Each bg As TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.TORTERIOGBase In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                    If Not (bg Is Nothing) Then
                        If bg.RKVId = m_RkvIDTuer Then
                            PlugInManager.ZoomOnElement(bg, 4)
                            bg.SelectMe(False)
                            Return
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            LogError(GetType(SmMain), "Fehler beim Zoomen", ex)
        End Try


    End Sub

    ''' <summary>
    ''' Reads the lieg_id of the locking system chosen in cbSchliessanlage, keeps it in m_rkvid, and
    ''' opens the door list for it.
    ''' </summary>
    Private Sub TuerlisteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TuerlisteToolStripMenuItem.Click

        Try
            Dim sSQL As String = " select lieg_id from t_schlm_anlage where id=" & cbSchliessanlage.SelectedValue
            Dim dtAnlage As DataTable = m_datasource.RunQuery(sSQL)
            ' Uses the first row only; a locking system with no row throws, and the Catch logs it
            ' and ends the click.
            m_rkvid = CStr(dtAnlage.Rows(0)("lieg_id"))

            ' The list opens only when ObjectKeyProvider returns a non-Nothing floor-ID array;
            ' otherwise the user is told no plan is loaded.
            If TORTERIO.BLL.Common.ObjectKeyProvider.GetFloorIds_FromROOMs_Arr() Is Nothing = False Then

                ' Closing the other child windows first leaves one open at a time. Setting "Tuer"
                ' makes the parameterless ZoomToRKVID read m_FormTuerliste.
                SchliessenFenster()
                m_UnterscheidungZoom = "Tuer"
                m_FormTuerliste = New SMZylinderTuerliste(m_datasource, m_rkvid)

                m_FormTuerliste.StartPosition = FormStartPosition.CenterParent
                m_FormTuerliste.Show()
                ' Each SetTuerID raised by the list afterwards calls the ZoomToRKVID overload that
                ' matches the event's signature.
                AddHandler m_FormTuerliste.SetTuerID, AddressOf ZoomToRKVID
            Else
                MsgBox("Kein Plan geladen.", MsgBoxStyle.Information)
            End If
            
        Catch ex As Exception
            LogError(GetType(SmMain), "Fehler beim Öffnen der Türliste", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the drawing for RKVID if needed, then zooms to and selects its graph object. An empty
    ''' path is reported to the user together with the 14-character prefix that was looked up.
    ''' </summary>
    Private Sub ZoomToRKVID(ByVal RKVID As String)

        Try
            ' An RKVID shorter than 14 characters makes Substring throw, and the Catch logs it.
            Dim pDw_pfad As String = CStr(TORTERIO.PlugInLib.PlugInManager.QueryInformation("rkvid:" & RKVID.Substring(0, 14), "FMS Baum", "Schluesselmanagement"))

            If Not (pDw_pfad = String.Empty) Then
                If FMCommon.GetDWFPath(XMLDoc.CurrentXMLDoc.XMLPath) <> pDw_pfad Then
                    PlugInManager.OpenDrawing(pDw_pfad)
                    Dim wartenBis As Date = Now.AddSeconds(30)
                    While FMCommon.GetDWFPath(XMLDoc.CurrentXMLDoc.XMLPath) <> pDw_pfad AndAlso Now < wartenBis
                        Application.DoEvents()
                        Thread.Sleep(50)
                    End While
                End If
                For Each bg As TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.TORTERIOGBase In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                    If Not (bg Is Nothing) Then
                        If bg.RKVId = RKVID Then
                            PlugInManager.ZoomOnElement(bg, 4)
                            bg.SelectMe(False)
                            Return
                        End If
                    End If
                Next
            Else
                MsgBox("Kein DWF-Pfad vorhanden " & "(" & RKVID.Substring(0, 14) & ")", MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            LogError(GetType(SmMain), "Fehler beim ZoomTo", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on m_UnterscheidungZoom: "Key", "Zyl" or "Tuer". Any other value does nothing, as
    ''' does a window that is Nothing or has an empty pTuerID.
    ''' </summary>
    Private Sub ZoomToRKVID()

        Try
            If m_UnterscheidungZoom = "Key" Then
                If Not m_FormKeyAnzeige Is Nothing AndAlso m_FormKeyAnzeige.pTuerID <> String.Empty Then
                    ZoomToRKVID(m_FormKeyAnzeige.pTuerID)
                End If
            ElseIf m_UnterscheidungZoom = "Zyl" Then
                If Not m_FormZylzuw Is Nothing AndAlso m_FormZylzuw.pTuerID <> String.Empty Then
                    ZoomToRKVID(m_FormZylzuw.pTuerID)
                End If
            ElseIf m_UnterscheidungZoom = "Tuer" Then
                If Not m_FormTuerliste Is Nothing AndAlso m_FormTuerliste.pTuerID <> String.Empty Then
                    ZoomToRKVID(m_FormTuerliste.pTuerID)
                End If
            End If

        Catch ex As Exception
            LogError(GetType(SmMain), "Fehler beim Zoomen", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Closes each open child window and clears its field, so later Is Nothing checks treat it as
    ''' closed. If one Close throws, the windows after it stay open.
    ''' </summary>
    Private Sub SchliessenFenster()
        Try
            If Not (m_FormZylzuw Is Nothing) Then
                m_FormZylzuw.Close()
                m_FormZylzuw = Nothing
            End If
            If Not (m_FormTuerliste Is Nothing) Then
                m_FormTuerliste.Close()
                m_FormTuerliste = Nothing
            End If
            If Not (m_FormKeyAnzeige Is Nothing) Then
                m_FormKeyAnzeige.Close()
                m_FormKeyAnzeige = Nothing
            End If
        Catch ex As Exception
            LogError(GetType(SmMain), "Fehler beim Schließen des Fensters", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the door part of the cylinder context menu on each opening. Items from index 5 on
    ''' are door entries from the previous build. m_CountZylTuer holds the menu's total count after
    ''' that build.
    ''' </summary>
    Private Sub cmnuSMZ_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSMZ.Opened
        Dim dataDrv As System.Data.DataRowView
        Dim sSQL As String
        Dim ds As DataTable
        Dim i As Integer
        Dim b As Integer
        Try
            ' With no grid rows the menu keeps its previous entries. SelectedRows(0) throws when
            ' no row is selected, and the Catch logs it.
            If dgZylinder.RowCount > 0 Then
                dataDrv = CType(dgZylinder.SelectedRows(0).DataBoundItem, System.Data.DataRowView)
                sSQL = "SELECT a.TUER_ID,tuer.TUERNUMMER,tuer.ZU_RAUM_AUSSEN,tuer.ZU_RAUM_INNEN" & vbCrLf
                sSQL &= " FROM T_SCHLM_ZUWEISUNG_TUER_SONST a" & vbCrLf
                sSQL &= "left join qrr_tuer tuer on tuer.RKV_ID = a.TUER_ID" & vbCrLf
                ' Single quotes in the cylinder number are doubled so the value stays inside the
                ' SQL string literal.
                sSQL &= " WHERE a.ZYLINDER_NR='" & Convert.ToString(dataDrv.Item("Zylinder_Nr")).Replace("'", "''") & "' and anlagen_id = " & cbSchliessanlage.SelectedValue
                ds = m_datasource.RunQuery(sSQL)
                If m_CountZylTuer > 5 Then
                    ' Example: a previous count of 8 runs i = 8, 7, 6. Each pass removes the item
                    ' currently at index 5, so three removals leave the five fixed items.
                    For i = m_CountZylTuer To 6 Step -1
                        Dim mnu As ToolStripItem = cmnuSMZ.Items(5)
                        cmnuSMZ.Items.Remove(mnu)
                    Next
                End If
                b = 1
                If ds.Rows.Count > 0 Then
                    For Each Row As DataRow In ds.Rows
                        ' b counts door items starting at 1. When it reaches Doc, a notice is
                        ' added instead of further doors; with Doc = 4, three doors are listed
                        ' before the notice.
                        If b = Doc Then
                            cmnuSMZ.Items.Add("Noch weitere Zuw. vorhanden")
                            Exit For
                        End If
                        Dim itm As New ToolStripMenuItem
                        itm.Text = Row.Item("tuer_ID").ToString & " Türnummer:" & Row.Item("TUERNUMMER").ToString & _
                                   " ZU_RAUM_INNEN:" & Row.Item("Zu_raum_innen").ToString & _
                                   " ZU_RAUM_AUSSEN:" & Row.Item("zu_raum_aussen").ToString
                        ' Tag keeps the bare door ID apart from the descriptive menu text.
                        itm.Tag = Row.Item("tuer_ID").ToString
                        cmnuSMZ.Items.Add(itm)
                        b += 1
                    Next
                End If
                ' The stored count includes the fixed items, which is why the next opening removes
                ' down to index 5.
                m_CountZylTuer = cmnuSMZ.Items.Count
            End If
        Catch ex As Exception
            LogError(GetType(SmMain), "Fehler beim  Hinzufügen der Türliste", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the cylinder's remark as a tooltip when the pointer enters a cell of the edit column;
    ''' header cells, with negative indexes, are ignored.
    ''' </summary>
    Private Sub dgZylinder_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgZylinder.CellMouseEnter
        Dim dataDrv As System.Data.DataRowView
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If dgZylinder.Columns.Item(e.ColumnIndex).Name = "colEditZylinder" Then
                Dim sToolTip As String = ""
                ' The remark is looked up only when the hovered cell holds a value; otherwise the
                ' tooltip stays empty.
                If Not dgZylinder.Item(e.ColumnIndex, e.RowIndex).Value Is Nothing Then
                    dataDrv = CType(dgZylinder.Rows(e.RowIndex).DataBoundItem, System.Data.DataRowView)
                    If Not dataDrv("anmerkung").ToString = String.Empty Then
                        sToolTip = "Zylinderanmerkung: " & vbNewLine & dataDrv("anmerkung").ToString
                    End If
                End If
                ' Setting the tooltip even when it is empty clears the remark left over from the
                ' previous cell.
                ToolTip1.SetToolTip(dgZylinder, sToolTip)
            End If
        End If
    End Sub
End Class
