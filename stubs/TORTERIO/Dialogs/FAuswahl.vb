' Stand-in for the host's pick-list dialog FAuswahl (TORTERIO.BLL) and its column list dtSpalten: shows the rows of
' the SQL (run on the data source) or of the table it is given and returns the chosen row's key column in
' AuswahlString ("" when cancelled).
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    Public Enum EnumRueckgabeNumericOrString
        [String]
        AsString
    End Enum

    ''' <summary>The columns a host dialog shows: name, header, bound column, width and sizing.</summary>
    Public Class dtSpalten
        Inherits List(Of DataGridViewTextBoxColumn)
        Public Sub AddNeueSpalte(ByVal name As String, ByVal header As String, ByVal dataProperty As String, ByVal width As Integer, ByVal autoSize As DataGridViewAutoSizeColumnMode)
            Add(New DataGridViewTextBoxColumn With {.Name = name, .HeaderText = header, .DataPropertyName = dataProperty, .Width = width, .AutoSizeMode = autoSize, .ReadOnly = True})
        End Sub

        ''' <summary>A read-only grid with these columns, bound to the table.</summary>
        Public Function CreateGrid(ByVal dt As DataTable) As DataGridView
            Dim dg As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                             .ReadOnly = True, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .RowHeadersVisible = False}
            dg.Columns.AddRange(ToArray())
            dg.DataSource = dt
            Return dg
        End Function
    End Class

    Public Class FAuswahl
        Inherits Form

        Public Property RueckgabeNumericOrString As EnumRueckgabeNumericOrString
        ''' <summary>The key column of the chosen row, "" when nothing was chosen.</summary>
        Public Property AuswahlString As String = ""
        Public ReadOnly Grid As DataGridView
        Public ReadOnly cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Public ReadOnly cmdAbbrechen As New Button With {.Text = "Abbrechen", .DialogResult = DialogResult.Cancel}
        Private ReadOnly m_Key As String

        Public Sub New(ByVal ds As TORTERIODataSource, ByVal title As String, ByVal image As Image, ByVal header As String, ByVal sql As String, ByVal spalten As dtSpalten, ByVal keyColumn As String)
            Me.New(ds, title, image, header, ds.RunQuery(sql), spalten, keyColumn)
        End Sub

        Public Sub New(ByVal ds As TORTERIODataSource, ByVal title As String, ByVal image As Image, ByVal header As String, ByVal dt As DataTable, ByVal spalten As dtSpalten, ByVal keyColumn As String)
            m_Key = keyColumn
            Text = title
            If TypeOf image Is Bitmap Then Icon = System.Drawing.Icon.FromHandle(CType(image, Bitmap).GetHicon)
            Size = New Size(500, 450)
            Grid = spalten.CreateGrid(dt)
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 35}
            buttons.Controls.AddRange({cmdAbbrechen, cmdOK})
            Controls.AddRange({Grid, buttons, New Label With {.Text = header, .Dock = DockStyle.Top}})
            AcceptButton = cmdOK
            CancelButton = cmdAbbrechen
            AddHandler Grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then DialogResult = DialogResult.OK
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            AuswahlString = ""
            If DialogResult = DialogResult.OK AndAlso Grid.CurrentRow IsNot Nothing Then
                AuswahlString = Convert.ToString(CType(Grid.CurrentRow.DataBoundItem, DataRowView)(m_Key))
            End If
            MyBase.OnFormClosing(e)
        End Sub
    End Class

End Namespace
