' Builds a tree of the doors a given person can lock, and lets the user zoom to one of those
' doors. The query goes from the person's assignments to cylinders, matching on key number and
' system id. From the cylinders it goes to door assignments, and then adds door and room details.
' The constructor stores the data source, person number, system id and plugin manager that
' LoadDaten needs. The form's Load event and each toggle of chkAlleSAAnzeigen rebuild the tree. A
' right click selects a node and opens the context menu. The menu's zoom item passes that node's
' Tag, the door id, to the plugin manager.
Imports TORTERIO
Imports TORTERIO.SM.SmMain
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports System.Data
Imports TORTERIO.XMLHauptStruktur
Imports TORTERIO.BLL


Imports RKVView.RKVControls
Imports TORTERIO.SecurePolicy
Imports DRARALIOSecure.SecurePolicy
Public Class SMPerWelchenRaum

    Private m_ds As TORTERIODataSource

    Private m_SecPolicy As DRARALIOSecurityPolicy

    ''' <summary>
    ''' Used both as PERSONAL_ID in the door query and as pnr in the ident lookup.
    ''' </summary>
    Private m_AktuellePnr As String

    Private m_AktuellePName As String

    ''' <summary>
    ''' Converted with CLng only while chkAlleSAAnzeigen is unchecked, so a non-numeric value raises
    ''' an exception there, which LoadDaten's handler reports.
    ''' </summary>
    Private m_AktuelleSAId As String

    Private m_PluginManager As TORTERIO.PlugInLib.PlugInManager


    Public Sub New(ByVal Datasource As TORTERIODataSource, ByVal SelectedPnr As String, ByVal AktuelleSAId As String, ByVal Pluginmanager As PlugInManager)
        MyBase.New()
        InitializeComponent()

        Me.m_ds = Datasource

        Me.m_AktuellePnr = SelectedPnr

        Me.m_AktuelleSAId = AktuelleSAId

        Me.m_PluginManager = Pluginmanager

        CType(Me.hlp, TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))

    End Sub

    Public Sub SMPerWelchenRaum_Onload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        LoadDaten()


    End Sub

    Private Sub LoadDaten()
        Try

            ' Clearing first keeps repeated loads, such as each checkbox toggle, from adding the
            ' same doors twice.
            TVRaum.Nodes.Clear()

            Dim ds As New DataTable

            Dim sql As String = ""

            ' DISTINCT also covers the cylinder number and system name, so one door can still come
            ' back in several rows.
            sql &= "SELECT   distinct T_SCHLM_ZUWEISUNG_TUER_SONST.TUER_ID, T_SCHLM_ZUWEISUNG_ZYLINDER.ZYLINDER_NR,anlage.NAME as anlagenname" & vbCrLf
            sql &= ",tuer.tuernummer as tuernummer,tuer.ZU_RAUM_INNEN,tuer.ZU_RAUM_AUSSEN" & vbCrLf
            sql &= ",raumInnen.tuersnr as TuerSNRInnen,raumAussen.TUERSNR as TuerSNRAussen" & vbCrLf
            sql &= " FROM T_SCHLM_ZUWEISUNG_PERSONAL " & vbCrLf
            sql &= "INNER JOIN T_SCHLM_ZUWEISUNG_ZYLINDER " & vbCrLf
            sql &= " ON T_SCHLM_ZUWEISUNG_PERSONAL.SCHLUESSEL_NR = T_SCHLM_ZUWEISUNG_ZYLINDER.SCHLUESSEL_NR AND T_SCHLM_ZUWEISUNG_PERSONAL.ANLAGEN_ID = T_SCHLM_ZUWEISUNG_ZYLINDER.ANLAGEN_ID INNER JOIN " & vbCrLf
            sql &= " T_SCHLM_ZUWEISUNG_TUER_SONST ON T_SCHLM_ZUWEISUNG_ZYLINDER.ZYLINDER_NR = T_SCHLM_ZUWEISUNG_TUER_SONST.ZYLINDER_NR AND T_SCHLM_ZUWEISUNG_ZYLINDER.ANLAGEN_ID = T_SCHLM_ZUWEISUNG_TUER_SONST.ANLAGEN_ID " & vbCrLf
            sql &= " left join T_SCHLM_ANLAGE anlage on anlage.id = T_SCHLM_ZUWEISUNG_PERSONAL.ANLAGEN_ID" & vbCrLf
            sql &= "left join qrr_tuer  as TUER on TUER.RKV_ID = t_schlm_zuweisung_tuer_sonst.TUER_ID  " & vbCrLf
            sql &= "left join qrr_raum raumInnen on raumInnen.RKV_ID = ZU_RAUM_INNEN" & vbCrLf
            sql &= "left join qrr_raum raumAussen on raumAussen.RKV_ID = ZU_RAUM_AUSSEN" & vbCrLf
            ' Doubling single quotes keeps the person number inside its SQL string literal.
            sql &= vbTab & "WHERE (T_SCHLM_ZUWEISUNG_PERSONAL.PERSONAL_ID = '" & Replace(Me.m_AktuellePnr, "'", "''") & "')" & vbCrLf
            ' Without the checkbox, only the current system's assignments are listed.
            If Me.chkAlleSAAnzeigen.Checked = False Then
                sql &= " AND" & vbTab & "T_SCHLM_ZUWEISUNG_PERSONAL.ANLAGEN_ID =" & CLng(Me.m_AktuelleSAId)
            End If

            ' Sorting by system name keeps doors of the same system next to each other in the
            ' tree.
            sql &= " order by anlage.NAME"

            ds = m_ds.RunQuery(sql)

            Dim Raumstring As String = ""

            For Each Row As DataRow In ds.Rows

                ' Raumstring collects the door ids already added, as "12,112,", so only the first
                ' row per door becomes a node. The leading comma prevents partial matches: ",112,"
                ' does not contain ",12,".
                If Not ("," & Raumstring).Contains("," & CStr(Row("tuer_id")) & ",") Then

                    Raumstring &= Row("tuer_id") & ","

                    Dim Detail As String = ""

                    ' The room's display number is preferred, and the raw room id from the door is
                    ' the fallback. For example, inside "A1" and no outside room gives "  Innen:
                    ' A1 / Aussen: ".
                    If Not Row("TuerSNRInnen").ToString = String.Empty Then

                        Detail = "  Innen: " & Row("TuerSNRInnen").ToString & " / "

                    Else

                        Detail = "  Innen: " & Row("Zu_raum_innen").ToString & " / "

                    End If

                    If Not Row("tuerSNRAussen").ToString = String.Empty Then

                        Detail &= "Aussen: " & Row("TuerSNRAussen").ToString

                    Else

                        Detail &= "Aussen: " & Row("zu_raum_aussen").ToString

                    End If
                    ' Only when both room ids are empty is the detail dropped entirely.
                    If Row("zu_raum_innen").ToString = String.Empty Then
                        If Row("zu_raum_Aussen").ToString = String.Empty Then
                            Detail = ""

                        End If

                    End If
                    Dim newNode As New Windows.Forms.TreeNode

                    ' The system name is appended only when all systems are shown, since otherwise
                    ' every node belongs to the same one.
                    If (Me.chkAlleSAAnzeigen.Checked = True) Then
                        If Row("tuernummer").ToString = String.Empty Then
                            newNode.Text = Row("tuer_Id") & Detail & " (" & Row("anlagenname").ToString & ")"

                        Else
                            newNode.Text = Row("tuernummer") & Detail & " (" & Row("anlagenname").ToString & ")"
                        End If

                        ' The Tag always holds the door id, even when the text shows the door
                        ' number; the zoom handler relies on this.
                        newNode.Tag = Row("tuer_id")

                    Else
                        If Row("tuernummer").ToString = String.Empty Then
                            newNode.Text = Row("tuer_Id") & Detail

                        Else
                            newNode.Text = Row("tuernummer") & Detail
                        End If

                        newNode.Tag = Row("tuer_Id")

                    End If

                    TVRaum.Nodes.Add(newNode)

                End If

            Next


            ' An empty result or Nothing means the person number has no ident, and the label says
            ' so instead.
            Dim dsPerson As DataTable = Me.m_ds.RunQuery("select ident from t_fms_person where pnr='" & Replace(Me.m_AktuellePnr, "'", "''") & "'")
            If dsPerson Is Nothing OrElse dsPerson.Rows.Count = 0 Then


                Me.Label3.Text = "Person ist nicht mehr in der IPA Datenbank!"

            Else

                Dim rowPerson As DataRow = dsPerson.Rows(0)


                Me.Label3.Text = rowPerson.Item("ident").ToString()


            End If


        Catch ex As Exception

            ' Any failure, including the CLng conversion or the queries, ends the load and leaves
            ' whatever nodes were already added.
            LogHandler.ShowError(GetType(SMPerWelchenRaum), "Fehler beim Laden der Daten " & vbCrLf & ex.Message, ex)

        End Try

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Closes the hosting form, not only this control.
        Me.ParentForm.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click


        Dim backLink As String = "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyPersonal"
        PlugInManager.ShowHelp(Me, backLink)

    End Sub

    Private Sub TVRaum_MouseDown(ByVal sender As Object, ByVal e As Windows.Forms.MouseEventArgs) Handles TVRaum.MouseDown

        ' Selecting the node under the cursor before showing the menu makes the zoom item act on
        ' the clicked node rather than the previous selection.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim clickedNode As Windows.Forms.TreeNode

            clickedNode = Me.TVRaum.GetNodeAt(e.X, e.Y)

            If Not clickedNode Is Nothing Then
                Me.TVRaum.SelectedNode = clickedNode
                Me.cms.Show(Me.TVRaum, e.X, e.Y)

            End If
        End If

    End Sub

    Private Sub cmsZoomTo_Click(sender As Object, e As EventArgs) Handles cmsZoomTo.Click

        Try
            Dim tree As TreeView = TVRaum
            Dim selectedNode As TreeNode = tree.SelectedNode

            If selectedNode Is Nothing Then Exit Sub
            ' Nodes with empty text are ignored.
            If selectedNode.Text = String.Empty Then Exit Sub
            BLL.FMCommon.ZoomToElement(CStr(selectedNode.Tag), Me.m_PluginManager, "Schlüsselmanagement")
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMPerWelchenRaum), "Fehler beim markieren der Elemente " & ex.Message, ex)
        End Try
    End Sub

    Private Sub chkAlleSAAnzeigen_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlleSAAnzeigen.CheckedChanged
        ' Reloading applies the new system filter and the changed node text format.
        LoadDaten()
    End Sub
End Class
