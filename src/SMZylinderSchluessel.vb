' Lets the user tick which cylinders of one installation a given key is assigned to. On load it
' adds each cylinder of the installation as a root tree node keyed by its cylinder number. It then
' checks the nodes that are already assigned and remembers those numbers. Saving compares each
' node's check state with that remembered list, inserting or deleting assignment rows and writing
' history entries for each change. The end button saves and closes the parent form only when the
' save loop did not fail.
Imports TORTERIO.XMLStructure
Imports DRARALIOSecure
Imports TORTERIO.BLL

Public Class SMZylinderSchluessel
    Private m_datasource As TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_AktuelleKAutoId As String
    Private m_AktuelleKNr As String
    Private m_AktuelleSAId As String
    Private m_AktuellerKName As String
    ''' <summary>
    ''' Holds the cylinder numbers assigned when the control loaded. SaveZuweisung compares against
    ''' this list but does not refresh it, so every save in the same session compares against the
    ''' load-time state.
    ''' </summary>
    Private m_ZugewieseneZylinder As New List(Of String)
    ''' <summary>
    ''' Set only when the save loop itself throws. Failures inside InsertZylinder or DeleteZylinder
    ''' are caught there and leave it False.
    ''' </summary>
    Private m_SpeichernFehlgeschlagen As Boolean

    Sub New(ByVal Datasource As TORTERIODataSource, ByVal SelectedKautoId As String, ByVal AktuelleSAId As String, ByVal KeyName As String, ByVal KeyID As String)


        InitializeComponent()
        m_datasource = Datasource
        m_AktuelleKAutoId = SelectedKautoId
        m_AktuelleKNr = KeyID
        m_AktuellerKName = KeyName
        m_AktuelleSAId = AktuelleSAId

        DirectCast(hlp, TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))

    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal, and turns Nothing
    ''' into an empty string. Example: O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal Value As String) As String
        Return If(Value, "").Replace("'", "''")
    End Function

    Private Sub SMkeyzylzuweisen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            m_datasource.OpenConnection()

            Dim dtZyl As New DataTable
            ' CInt throws on a non-numeric installation id, which ends in the catch block and
            ' shows the load error.
            Dim sql As String = "select id,zylinder_nr,zyl_name from t_schlm_zylinder where anlagen_id=" & CInt(m_AktuelleSAId) & " order by zylinder_nr"
            dtZyl = m_datasource.RunQuery(sql)

            For Each row As DataRow In dtZyl.Rows
                If row("zyl_name").ToString = "" Then
                    ' The node key is the cylinder number, and save later reads it back as
                    ' Node.Name. The name is appended to the text only when it is non-empty, e.g.
                    ' "12 - Keller".
                    TVZylList.Nodes.Add(row("zylinder_nr"), row("zylinder_nr"))
                Else
                    TVZylList.Nodes.Add(row("zylinder_nr"), row("zylinder_nr") & " - " & row("zyl_name"))
                End If

            Next

            Dim sql2 As String = "select zylinder_nr from t_schlm_zuweisung_zylinder where schluessel_nr='" & SqlText(m_AktuelleKNr) & "' and anlagen_id=" & CInt(m_AktuelleSAId)
            Dim dt As DataTable
            dt = m_datasource.RunQuery(sql2)
            Dim ZugewieseneZylinder As New List(Of String)
            For Each row As DataRow In dt.Rows
                ' An assigned number with no matching cylinder node still goes into the list but
                ' gets no node, so save never inserts or deletes it.
                If TVZylList.Nodes.ContainsKey(row("zylinder_nr").ToString) Then
                    TVZylList.Nodes(row("zylinder_nr").ToString).Checked = True
                End If
                ZugewieseneZylinder.Add(row("zylinder_nr"))
            Next
            m_ZugewieseneZylinder = ZugewieseneZylinder
            If TVZylList.Nodes.Count > 0 Then
                TVZylList.Nodes(TVZylList.Nodes.Count - 1).EnsureVisible()
            End If

            lbKeynr.Text = m_AktuelleKNr
            lbKeyName.Text = m_AktuellerKName

            m_datasource.CloseConnection()
            If TVZylList.Nodes.Count > 0 Then
                TVZylList.SelectedNode = TVZylList.Nodes(0)
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Zylinderliste", MsgBoxStyle.Critical)
        Finally
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    Public Sub SaveZuweisung()

        ' Reset on each call so cmdEnd_Click sees only the outcome of this save.
        m_SpeichernFehlgeschlagen = False
        Try
            m_datasource.OpenConnection()
            ' A checked node is inserted only if it was not assigned at load. An unchecked node is
            ' deleted only if it was. Unchanged nodes cause no database work.
            For Each Node As TreeNode In TVZylList.Nodes
                If Node.Checked = True Then
                    If Not m_ZugewieseneZylinder.Contains(Node.Name) Then
                        InsertZylinder(Node.Name)
                    End If
                ElseIf Node.Checked = False Then
                    If m_ZugewieseneZylinder.Contains(Node.Name) Then
                        DeleteZylinder(Node.Name)
                    End If
                End If
            Next
            m_datasource.CloseConnection()

        Catch ex As Exception
            m_SpeichernFehlgeschlagen = True
            MsgBox("Fehler beim Speichern der Zuweisungen", MsgBoxStyle.Critical)
        Finally
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try

    End Sub

    Private Sub InsertZylinder(ZylinderName As String)
        Try
            Dim sql As String = "insert into t_schlm_zuweisung_zylinder(zylinder_nr,schluessel_nr,anlagen_id) values"
            sql += "('" & SqlText(ZylinderName) & "','" & SqlText(m_AktuelleKNr) & "'," & CInt(m_AktuelleSAId) & ")"
            m_datasource.ExcecuteNonQuery(sql)

            ' Runs only after the insert succeeded, because an exception skips straight to the
            ' message box.
            DBLayer.InsertHistorieErweitert(m_datasource, CInt(m_AktuelleSAId), "Zylinder/Schlüssel", "Zuweisung", ZylinderName, m_AktuelleKNr, "", "")
        Catch ex As Exception
            MsgBox("Zuweisung war nicht erfolgreich", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Schlüssel zuweisen")

        End Try
    End Sub

    Private Sub DeleteZylinder(Zylindernr As String)

        Try
            ' Removes only the row matching this cylinder, this key and this installation.
            Dim sql As String = "delete from t_schlm_zuweisung_zylinder where zylinder_nr ='" & SqlText(Zylindernr) & "' and anlagen_id=" & CInt(m_AktuelleSAId) & " and schluessel_nr='" & SqlText(m_AktuelleKNr) & "'"
            m_datasource.ExcecuteNonQuery(sql)
            DBLayer.InsertHistorieErweitert(m_datasource, CInt(m_AktuelleSAId), "Zylinder/Schlüssel", "ZylSchlZuw Entfernt", Zylindernr, m_AktuelleKNr, "", "")
            ' Each removal writes two history entries, one for the key assignment and one for the
            ' cylinder.
            DBLayer.InsertHistorieErweitert(m_datasource, CInt(m_AktuelleSAId), "Zylinder/Tür", "Zylinder entfernt", Zylindernr, "", "ZylinderGeloescht", "")
        Catch ex As Exception
            MsgBox("Zuweisung war nicht erfolgreich", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Schlüssel zuweisen")
        End Try
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.ParentForm.Close()

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is wired up elsewhere.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        SaveZuweisung()

    End Sub

    Private Sub cmdEnd_Click(sender As Object, e As EventArgs) Handles cmdEnd.Click
        SaveZuweisung()
        If m_SpeichernFehlgeschlagen Then
            ' Setting DialogResult to None keeps a modal parent form open, so the user can retry
            ' after a failed save.
            Me.ParentForm.DialogResult = DialogResult.None
            Return
        End If
        Me.ParentForm.Close()
    End Sub

    Private Sub cmdAlle_Click(sender As Object, e As EventArgs) Handles cmdAlle.Click
        ' Only root nodes are touched, which are the only nodes the load adds. Nothing is stored
        ' until a save.
        For Each item As TreeNode In TVZylList.Nodes
            item.Checked = True
        Next

    End Sub

    Private Sub cmdKeine_Click(sender As Object, e As EventArgs) Handles cmdKeine.Click
        For Each item As TreeNode In TVZylList.Nodes
            item.Checked = False
        Next
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        TORTERIO.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyZylEdit")
    End Sub
End Class
