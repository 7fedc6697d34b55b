Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
Imports TORTERIO.PlugInLib

Public Class SMSchluesselZylinder
    Private m_datasource As TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_AktuelleZAutoId As String
    Private m_AktuelleZNr As String
    Private m_AktuelleSAId As String
    Private m_AktuellerZName As String
    ''' <summary>
    ''' Key numbers assigned when the panel loaded, kept current as inserts and deletes succeed.
    ''' SaveZuweisung compares the checkboxes against this list and is the only thing that reads it.
    ''' </summary>
    Private m_ZugewieseneSchluessel As New List(Of String)


    Public Sub New(Datasource As TORTERIODataSource, SelectedZautoId As String, AktuelleSAId As String)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_datasource = Datasource
        m_AktuelleZAutoId = SelectedZautoId
        m_AktuelleSAId = AktuelleSAId
        CType(hlp, TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))
    End Sub

    Private Sub SMkeyzylzuweisen_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            m_datasource.OpenConnection()
            Dim dr As DataRow
            ' Rows(0) throws when no cylinder has this id. That is caught, and the panel stays
            ' empty apart from the error message.
            dr =
                m_datasource.RunQuery("select zylinder_nr,zyl_name from t_schlm_zylinder where id='" & Replace(m_AktuelleZAutoId, "'", "''") & "'").Rows(0)
            m_AktuelleZNr = dr.Item("zylinder_nr").ToString
            m_AktuellerZName = dr.Item("zyl_name").ToString


            Dim Schluesseldt As New DataTable
            Dim SchluesselSQLQuery As String
            SchluesselSQLQuery = "select id,schluessel_nr,schl_name from t_schlm_schluessel where anlagen_id=" &
                                 m_AktuelleSAId
            Schluesseldt = m_datasource.RunQuery(SchluesselSQLQuery)

            For Each dr In Schluesseldt.Rows
                If dr.Item("schl_name").ToString = "" Then
                    ' The node key is the key number, so the assignment lookup and Save can find
                    ' nodes by number. The name is appended only if it is non-empty, e.g. "12" and
                    ' "Haupt" show as "12 - Haupt".
                    TVKeyList.Nodes.Add(dr.Item("schluessel_nr"), dr.Item("schluessel_nr"))
                Else
                    TVKeyList.Nodes.Add(dr.Item("schluessel_nr"), dr.Item("schluessel_nr") & " - " & dr.Item("schl_name"))
                End If

            Next


            Dim ZylSchluesseldt As DataTable
            Dim ZylSchluesselSQLQuery As String
            ZylSchluesselSQLQuery =
                "select schluessel_nr from t_schlm_zuweisung_zylinder where zylinder_nr='" & Replace(m_AktuelleZNr, "'", "''") &
                "' and anlagen_id=" & m_AktuelleSAId
            ZylSchluesseldt = m_datasource.RunQuery(ZylSchluesselSQLQuery)


            Dim Keynames As New List(Of String)
            For Each dr In ZylSchluesseldt.Rows
                ' Nodes are looked up by key number. An assigned key with no node in this list
                ' is still counted as assigned, but has no checkbox to tick.
                If TVKeyList.Nodes.ContainsKey(dr.Item("schluessel_nr").ToString) Then
                    TVKeyList.Nodes(dr.Item("schluessel_nr").ToString).Checked = True
                End If
                Keynames.Add(dr.Item("schluessel_nr"))
            Next
            m_ZugewieseneSchluessel = Keynames
            If TVKeyList.Nodes.Count > 0 Then
                Me.TVKeyList.Nodes(TVKeyList.Nodes.Count - 1).EnsureVisible()
            End If
            Label2.Text = m_AktuelleZNr
            Label5.Text = m_AktuellerZName
            m_datasource.CloseConnection()
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Schlüsselliste", MsgBoxStyle.Critical)
        Finally
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If

        End Try
    End Sub


    ''' <summary>
    ''' Keys whose checkbox matches their state at load time or last save are not touched. Only ticked unassigned
    ''' keys are inserted and cleared assigned keys deleted.
    ''' </summary>
    Public Sub SaveZuweisung()
        Try
            For Each Treenode As TreeNode In TVKeyList.Nodes


                'Unterscheidung zwischen NEUZUWEISUNG und ENTFERNEN einer Zuweisung
                'aufgrund der erstellten Node-Liste  (m_ZugewieseneSchluessel) aus der Dialogöffnungszeit bzw. letzten Speicherung
                'Geprüft wird zunächst ob Node angeklickt ist, wenn ja dann ob sie bereits in Liste enthalten, wenn nein zuweisen. 
                'Wenn Node nicht angeklickt, Prüfung ob Nodename in List enthalten, falls ja löschen.

                If Treenode.Checked Then
                    If Not m_ZugewieseneSchluessel.Contains(Treenode.Name) Then
                        ' Each insert or delete is its own statement. If one fails, its message is
                        ' shown and the loop goes on with the next key.
                        InsertKey(Treenode.Name)
                    End If
                ElseIf Not Treenode.Checked Then
                    If m_ZugewieseneSchluessel.Contains(Treenode.Name) Then
                        DeleteKey(Treenode.Name)
                    End If

                End If

            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub InsertKey(KeyName As String)
        Try

            Dim strInsertKeyQuery As String

            strInsertKeyQuery =
                "insert into t_schlm_zuweisung_zylinder(schluessel_nr,zylinder_nr,anlagen_id) values"
            strInsertKeyQuery += "('" & Replace(KeyName, "'", "''") & "','" & Replace(m_AktuelleZNr, "'", "''") & "'," & m_AktuelleSAId & ")"
            m_datasource.ExcecuteNonQuery(strInsertKeyQuery)
            m_ZugewieseneSchluessel.Add(KeyName)
            ' The history entry is written only after the insert succeeds. A failed insert leaves
            ' no history.
            DBLayer.InsertHistorieErweitert(m_datasource, m_AktuelleSAId, "Zylinder/Schlüssel", "Zuweisung",
                                                m_AktuelleZNr, KeyName, "", "")

        Catch ex As Exception
            MsgBox("Zuweisung war nicht erfolgreich", MsgBoxStyle.Information, "Schlüssel zuweisen")
        End Try
    End Sub

    Private Sub DeleteKey(keynr As String)
        Try

            Dim strPopulateSQLStatement As String

            strPopulateSQLStatement =
                "delete from t_schlm_zuweisung_zylinder where zylinder_nr ='" & Replace(m_AktuelleZNr, "'", "''") & "' and anlagen_id=" &
                m_AktuelleSAId & " and schluessel_nr='" & Replace(keynr, "'", "''") & "'"

            m_datasource.ExcecuteNonQuery(strPopulateSQLStatement)
            m_ZugewieseneSchluessel.Remove(keynr)
            DBLayer.InsertHistorieErweitert(m_datasource, m_AktuelleSAId, "Zylinder/Schlüssel",
                                                "ZylSchlZuw Entfernt",
                                                m_AktuelleZNr, keynr, "", "")
        Catch ex As Exception
            MsgBox("Zuweisung war nicht erfolgreich", MsgBoxStyle.Information, "Schlüssel zuweisen")
        End Try
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' Closes without saving, so checkbox changes are discarded.
        Me.ParentForm.Close()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        SaveZuweisung()
    End Sub

    Private Sub cmdEnd_Click(sender As Object, e As EventArgs) Handles cmdEnd.Click
        ' Saves before closing. The button also carries DialogResult OK.
        SaveZuweisung()
        ParentForm.Close()
    End Sub

    Private Sub cmdAlle_Click(sender As Object, e As EventArgs) Handles cmdAlle.Click
        For Each treenode As TreeNode In TVKeyList.Nodes
            treenode.Checked = True
        Next
    End Sub

    Private Sub cmdKeine_Click(sender As Object, e As EventArgs) Handles cmdKeine.Click
        For Each TreeNode As TreeNode In TVKeyList.Nodes
            TreeNode.Checked = False
        Next
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyZylEdit")
    End Sub
End Class
