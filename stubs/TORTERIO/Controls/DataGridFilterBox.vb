' Stand-in for the host's DataGridFilterBox (TORTERIO.DataGridFilterBox): a search box bound to a grid.
' FilterDelay ms after the text changes, it keeps the grid's rows whose visible columns contain the text
' (the RowFilter of the bound DataView, or hidden rows in an unbound grid) and shows the count in FilterLabel.
Namespace TORTERIO

    Public Class DataGridFilterBox
        Inherits TextBox

        Private WithEvents m_grid As DataGridView
        Private WithEvents m_timer As New System.Windows.Forms.Timer With {.Interval = 300}
        Private m_delay As Integer = 300
        Private m_hint As String = ""
        Private m_hintShown As Boolean

        Public Property ExcludeColumns As String() = New String() {}
        Public Property FilterLabel As Label
        Public Property FilterPrefix As String
        Public Property FilterPrefixOr As Boolean
        Public Property ManualFilter As String
        Public Property ManualFilterOr As Boolean

        Public Property Datagrid As DataGridView
            Get
                Return m_grid
            End Get
            Set(value As DataGridView)
                m_grid = value
            End Set
        End Property

        ''' <summary>Milliseconds between the last keystroke and filtering; 0 filters at once.</summary>
        Public Property FilterDelay As Integer
            Get
                Return m_delay
            End Get
            Set(value As Integer)
                m_delay = value
                If value > 0 Then m_timer.Interval = value
            End Set
        End Property

        ''' <summary>Grey hint shown while the box is empty and not focused; it counts as no filter.</summary>
        Public Property SetFiltertext As String
            Get
                Return m_hint
            End Get
            Set(value As String)
                m_hint = If(value, "")
                If Not Focused AndAlso (Text = "" OrElse m_hintShown) Then ShowHint()
            End Set
        End Property

        Private Sub ShowHint()
            m_hintShown = m_hint <> ""
            Text = m_hint
            ForeColor = If(m_hintShown, SystemColors.GrayText, SystemColors.WindowText)
        End Sub

        Protected Overrides Sub OnEnter(e As EventArgs)
            If m_hintShown Then
                m_hintShown = False
                Text = ""
                ForeColor = SystemColors.WindowText
            End If
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.OnLeave(e)
            If Text = "" Then ShowHint()
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If m_hintShown AndAlso Text <> m_hint Then
                m_hintShown = False
                ForeColor = SystemColors.WindowText
            End If
            MyBase.OnTextChanged(e)
            m_timer.Stop()
            If m_delay > 0 Then m_timer.Start() Else ApplyFilter()
        End Sub

        Private Sub m_timer_Tick(sender As Object, e As EventArgs) Handles m_timer.Tick
            ApplyFilter()
        End Sub

        Private Sub m_grid_DataSourceChanged(sender As Object, e As EventArgs) Handles m_grid.DataSourceChanged
            ApplyFilter()
        End Sub

        Private Sub ApplyFilter()
            m_timer.Stop()
            If m_grid Is Nothing Then Return
            Dim search = If(m_hintShown, "", Text.Trim())
            Dim src = m_grid.DataSource
            If TypeOf src Is BindingSource Then src = CType(src, BindingSource).List
            If TypeOf src Is DataTable Then src = CType(src, DataTable).DefaultView
            Dim view = TryCast(src, DataView)
            Dim count As Integer
            If view IsNot Nothing Then
                Dim f = Combine(Combine(TextFilter(view.Table, search), FilterPrefix, FilterPrefixOr), ManualFilter, ManualFilterOr)
                If view.RowFilter <> f Then view.RowFilter = f
                count = view.Count
            ElseIf src Is Nothing Then
                For Each row As DataGridViewRow In m_grid.Rows
                    If row.IsNewRow Then Continue For
                    row.Visible = search = "" OrElse row.Cells.Cast(Of DataGridViewCell).Any(
                        Function(c) Searched(c.OwningColumn) AndAlso Convert.ToString(c.FormattedValue).IndexOf(search, StringComparison.CurrentCultureIgnoreCase) >= 0)
                    If row.Visible Then count += 1
                Next
            Else
                Return
            End If
            If FilterLabel IsNot Nothing Then FilterLabel.Text = If(count > 0, "Anzahl: " & count, "keine Daten gefunden!")
        End Sub

        Private Function Searched(col As DataGridViewColumn) As Boolean
            Dim excluded = If(ExcludeColumns, New String() {})
            Return col.Visible AndAlso Not excluded.Contains(col.Name) AndAlso Not excluded.Contains(col.DataPropertyName)
        End Function

        ''' <summary>An OR of "column LIKE '*text*'" over the grid's visible bound columns; "" without text.</summary>
        Private Function TextFilter(table As DataTable, search As String) As String
            If search = "" Then Return ""
            Dim pattern = "'*" & System.Text.RegularExpressions.Regex.Replace(search, "[\[\]*%]", "[$0]").Replace("'", "''") & "*'"
            Dim parts As New List(Of String)
            For Each col As DataGridViewColumn In m_grid.Columns
                Dim name = col.DataPropertyName
                If name = "" OrElse Not table.Columns.Contains(name) OrElse Not Searched(col) Then Continue For
                Dim expr = "[" & name.Replace("]", "\]") & "]"
                If table.Columns(name).DataType IsNot GetType(String) Then expr = "Convert(" & expr & ", 'System.String')"
                If Not parts.Contains(expr & " LIKE " & pattern) Then parts.Add(expr & " LIKE " & pattern)
            Next
            Return If(parts.Count = 0, "1 = 0", String.Join(" OR ", parts))
        End Function

        Private Shared Function Combine(a As String, b As String, useOr As Boolean) As String
            If String.IsNullOrEmpty(b) Then Return a
            If a = "" Then Return b
            Return "(" & a & ")" & If(useOr, " OR ", " AND ") & "(" & b & ")"
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then m_timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
