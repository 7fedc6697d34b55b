' A user control that lists the door, window or furniture assignments of one cylinder within one
' system and deletes the ones the user checks. On load it reads the assignment rows for the system
' id and cylinder number, adding one tree node per row with the assignment id as key and the door
' id as text. Save deletes each checked node's row by that key and writes two history entries per
' deletion. It then closes the hosting form with OK when at least one node was checked.
Imports TORTERIO.mdModule
Imports System.Data
Imports DRARALIOSecure
Imports TORTERIO.XMLStructure
Imports TORTERIO.LogHandler
Imports torterio.PlugInLib.PlugInManager

Public Class SMZylinderTuerDelete
    Private m_datasource As TORTERIO.XMLStructure.TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_AktuelleZylNr As String
    Private m_AktuelleSAId As String

    Public Sub New(ByVal Datasource As TORTERIODataSource, ByVal SelectedZylNr As String, ByVal AktuelleSAId As String)
        InitializeComponent()
        m_datasource = Datasource
        m_AktuelleSAId = AktuelleSAId
        m_AktuelleZylNr = SelectedZylNr
        Label4.Text = m_AktuelleZylNr
        'Ab jetzt in die Hilfe verweisen
        DirectCast(hlp, TORTERIO.BLL.TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))
    End Sub

    Public Sub SMZylTuerDelete_Onload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'hier soll die liste der zugewiesenen Türen/Fenster/Möbel geladen werden
            Dim distdatatable As New Data.DataTable

            m_datasource.OpenConnection()

            ' CInt throws for a non-numeric system id, which lands in the Catch below. Doubling
            ' quotes keeps a cylinder number like A'1 inside the literal as 'A''1'.
            Dim query As String = "select * from t_schlm_zuweisung_tuer_sonst where anlagen_id=" & CInt(m_AktuelleSAId) & " and zylinder_nr='" & Replace(m_AktuelleZylNr, "'", "''") & "'"
            distdatatable = m_datasource.RunQuery(query)
            For Each row As DataRow In distdatatable.Rows
                ' Key is the assignment row id and text is the door id; the delete step relies on
                ' both.
                TVTueren.Nodes.Add(row("id"), row("tuer_id"))
            Next

            ' With no assignments there is nothing to delete, so Save stays disabled.
            If distdatatable.Rows.Count = 0 Then
                cmdSave.Enabled = False
            End If

            m_datasource.CloseConnection()

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Liste", MsgBoxStyle.Critical)
        Finally
            ' Closes the connection also when an exception skipped the close above.
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when no node is checked. An error in one deletion is reported inside
    ''' DeleteZuweisungZylTuer, and the loop goes on.
    ''' </summary>
    Private Function ZuweisungTuerDelete()
        Try
            'Erst checken ob overoaupt eine Zuweisung ausgewählt wurde!
            Dim checked As Boolean
            checked = False
            For Each tnode As TreeNode In TVTueren.Nodes
                If tnode.Checked = True Then
                    DeleteZuweisungZylTuer(tnode.Name)
                    checked = True
                End If
            Next
            If checked = False Then
                MsgBox("Keine Tür ausgewählt", MsgBoxStyle.Information)
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Sub DeleteZuweisungZylTuer(ByVal tuerID As String)
        Try
            ' tuerID is the node key, that is the assignment id, not the door id.
            Dim nonquery As String = "delete from T_SCHLM_ZUWEISUNG_tuer_sonst where id= " & tuerID

            ' The node is not removed from the tree, so the key lookup below still finds it after
            ' the row is deleted.
            m_datasource.ExcecuteNonQuery(nonquery)

            ' The node with this key shows the door id as its text.
            Dim tuerNr As String = TVTueren.Nodes(tuerID).Text

            'Datenbank-Tb_Historie
            DBLayer.InsertHistorie("", "", m_datasource, "", m_AktuelleSAId, "Löschen Zuweisung zu Tür/Fenster", Now(), False, 0, "", "Zylindernr.:" & m_AktuelleZylNr, "Zuweisung zu RKV_ID:" & tuerNr & " entfernt")

            'Neuer Historienträger für Zylinder integriert 12.01.2016
            DBLayer.InsertHistorieErweitert(m_datasource, m_AktuelleSAId, "Zylinder/Tür", "Zylinder entfernt", m_AktuelleZylNr, "", tuerNr, "")

        Catch ex As Exception
            ShowError(GetType(SMZylinderTuerDelete), "Fehler beim Löschen der Zuweisung " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.ParentForm.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If ZuweisungTuerDelete() Then
            ' DialogResult is set only after a successful pass; Exit closes the form without it.
            Me.ParentForm.DialogResult = Windows.Forms.DialogResult.OK
            Me.ParentForm.Close()
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyZylEdit")
    End Sub

End Class
