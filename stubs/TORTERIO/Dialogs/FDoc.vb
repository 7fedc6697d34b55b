' Stand-in for the host's document store: the dialog TORTERIO.BLL.DRARALIO.FDoc (lists the documents of t_doc_ext for
' a category, word and key, and adds one chosen with a file dialog) and TORTERIO.BLL.FMDocuments (creates the
' document categories and words, tables t_doc_category / t_doc_word of stubs/db/host_docs.sql).
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    Public Class FMDocuments
        Public Shared Sub CreateCategory(ByVal ds As TORTERIODataSource, ByVal categoryId As Integer, ByVal name As String, ByVal caption As String, ByVal modul As String)
            ds.ExcecuteNonQuery("insert into t_doc_category (categoryid, name, caption, modul) select @cat, @name, @caption, @modul where not exists (select 1 from t_doc_category where categoryid = @cat)",
                                {ds.GetNewParameter("@cat", categoryId), ds.GetNewParameter("@name", name), ds.GetNewParameter("@caption", caption), ds.GetNewParameter("@modul", modul)})
        End Sub

        Public Shared Sub CreateWord(ByVal ds As TORTERIODataSource, ByVal categoryId As Integer, ByVal wordId As Integer, ByVal name As String)
            ds.ExcecuteNonQuery("insert into t_doc_word (categoryid, wid, name) select @cat, @wid, @name where not exists (select 1 from t_doc_word where categoryid = @cat and wid = @wid)",
                                {ds.GetNewParameter("@cat", categoryId), ds.GetNewParameter("@wid", wordId), ds.GetNewParameter("@name", name)})
        End Sub

        ''' <summary>Stores a document row under category, word and key; returns its id.</summary>
        Public Shared Function AddDocument(ByVal ds As TORTERIODataSource, ByVal categoryId As Integer, ByVal wordId As Integer, ByVal key As String, ByVal fileName As String, ByVal filePath As String, ByVal description As String) As Integer
            Return CInt(ds.GetValue("insert into t_doc_ext (categoryid, wid, rkv_id, filename, filepath, description) values (@cat, @wid, @key, @name, @path, @desc) returning autoid",
                                    {ds.GetNewParameter("@cat", categoryId), ds.GetNewParameter("@wid", wordId), ds.GetNewParameter("@key", key),
                                     ds.GetNewParameter("@name", fileName), ds.GetNewParameter("@path", filePath), ds.GetNewParameter("@desc", description)}))
        End Function
    End Class

End Namespace

Namespace TORTERIO.BLL.DRARALIO

    Public Class FDoc
        Inherits Form

        Public Property DocServerPath As String
        Public Property DocServerVerifyPath As String
        Public Property DocServerTimeOut As Integer
        Public Property DocServerUse As Boolean
        Public ReadOnly Grid As DataGridView
        Public ReadOnly cmdHinzufuegen As New Button With {.Text = "Hinzufügen", .AutoSize = True}
        Public ReadOnly cmdSchliessen As New Button With {.Text = "Schließen", .DialogResult = DialogResult.Cancel}
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_Cat, m_Wid As Integer
        Private ReadOnly m_Key As String

        Public Sub New(ByVal ds As TORTERIODataSource, ByVal pm As PlugInLib.PlugInManager, ByVal categoryId As Integer, ByVal wordId As Integer, ByVal key As String, ByVal allowWrite As Boolean)
            m_ds = ds : m_Cat = categoryId : m_Wid = wordId : m_Key = key
            Text = "Dokumente " & Convert.ToString(ds.GetValue("select name from t_doc_word where categoryid = @cat and wid = @wid", {ds.GetNewParameter("@cat", categoryId), ds.GetNewParameter("@wid", wordId)})) & " (" & key & ")"
            Size = New Size(600, 400)
            Dim cols As New dtSpalten
            cols.AddNeueSpalte("colDatei", "Datei", "filename", 150, DataGridViewAutoSizeColumnMode.None)
            cols.AddNeueSpalte("colBeschreibung", "Beschreibung", "description", 150, DataGridViewAutoSizeColumnMode.None)
            cols.AddNeueSpalte("colPfad", "Pfad", "filepath", 200, DataGridViewAutoSizeColumnMode.Fill)
            Grid = cols.CreateGrid(Nothing)
            cmdHinzufuegen.Enabled = allowWrite
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 35}
            buttons.Controls.AddRange({cmdSchliessen, cmdHinzufuegen})
            Controls.AddRange({Grid, buttons})
            CancelButton = cmdSchliessen
            AddHandler cmdHinzufuegen.Click, AddressOf cmdHinzufuegen_Click
            LoadDocuments()
        End Sub

        Private Sub LoadDocuments()
            Grid.DataSource = m_ds.RunQuery("select filename, description, filepath from t_doc_ext where categoryid = @cat and wid = @wid and rkv_id = @key order by autoid",
                                            {m_ds.GetNewParameter("@cat", m_Cat), m_ds.GetNewParameter("@wid", m_Wid), m_ds.GetNewParameter("@key", m_Key)})
        End Sub

        Private Sub cmdHinzufuegen_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim path As String
            Using ofd As New OpenFileDialog
                If ofd.ShowDialog(Me) <> DialogResult.OK Then Return
                path = ofd.FileName
            End Using
            FMDocuments.AddDocument(m_ds, m_Cat, m_Wid, m_Key, IO.Path.GetFileName(path), path, "")
            LoadDocuments()
        End Sub
    End Class

End Namespace
