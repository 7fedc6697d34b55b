' Stand-in for the host's grid controls (TORTERIO.TORTERIO_DataGridView, TORTERIO.TORTERIO_LinkColumn,
' TORTERIO.ADGV.AdvancedDataGridView, TORTERIO.CalendarColumn) and its tree view (TORTERIO.TORTERIO_TreeView):
' the WinForms controls they extend, with the few extra settings the plug-in's designers give them.
Namespace TORTERIO

    Public Class TORTERIO_DataGridView
        Inherits DataGridView
        Public Property Theme As TORTERIO_Theming.Themes.DefaultTheme

        Public Overrides Sub Sort(ByVal column As DataGridViewColumn, ByVal direction As System.ComponentModel.ListSortDirection)
            If GridSort.Sortable(Me, column) Then MyBase.Sort(column, direction)
        End Sub

        Private m_rightClick As Boolean

        ''' <summary>A click of the right button on a cell's content is no content click, as in .NET's grid (Mono's raises one for any button).</summary>
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            m_rightClick = e.Button = MouseButtons.Right
            MyBase.OnMouseClick(e)
            m_rightClick = False
        End Sub

        Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
            If Not m_rightClick Then MyBase.OnCellContentClick(e)
        End Sub

        Protected Overrides Function CreateRowsInstance() As DataGridViewRowCollection
            Return New BoundRows(Me)
        End Function

        ''' <summary>Rows.Remove on a bound grid deletes the bound row, as .NET's grid does (Mono's removes only the grid row).</summary>
        Private Class BoundRows
            Inherits DataGridViewRowCollection
            Public Sub New(ByVal grid As DataGridView)
                MyBase.New(grid)
            End Sub
            Public Overrides Sub Remove(ByVal row As DataGridViewRow)
                Dim item = TryCast(row.DataBoundItem, DataRowView)
                If item Is Nothing Then MyBase.Remove(row) Else item.Delete()
            End Sub
        End Class
    End Class

    ''' <summary>A header click sorts a bound grid as .NET's grid does: the column's property is found without regard to
    ''' case (Mono's sort looks it up by the exact name and fails), and an unbound column of a bound grid stays unsorted.</summary>
    Friend Module GridSort
        Function Sortable(ByVal grid As DataGridView, ByVal column As DataGridViewColumn) As Boolean
            If grid.DataSource Is Nothing Then Return True
            Dim p = CType(grid.BindingContext(grid.DataSource, grid.DataMember), CurrencyManager).GetItemProperties().Find(column.DataPropertyName, True)
            If p IsNot Nothing Then column.DataPropertyName = p.Name
            Return p IsNot Nothing
        End Function
    End Module

    Public Class TORTERIO_LinkColumn
        Inherits DataGridViewLinkColumn
    End Class

    Public Class TORTERIO_TreeView
        Inherits TreeView
    End Class

    ''' <summary>A date column: its cells are edited with a date picker and keep the short date text.</summary>
    Public Class CalendarColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New CalendarCell())
        End Sub
    End Class

    Public Class CalendarCell
        Inherits DataGridViewTextBoxCell

        Public Sub New()
            Style.Format = "d"      ' a date shows as the short date
        End Sub

        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
            ' Mono's text-box cell would put its own text box in place of the date picker.
            If Type.GetType("Mono.Runtime") Is Nothing Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl = CType(DataGridView.EditingControl, CalendarEditingControl)
            Dim grid = ctl.EditingControlDataGridView
            ctl.EditingControlDataGridView = Nothing
            Dim d As Date
            If TypeOf Value Is Date Then
                ctl.Value = CDate(Value)
            ElseIf Date.TryParse(Convert.ToString(Value), d) Then
                ctl.Value = d
            Else
                ctl.Value = Date.Today
            End If
            ctl.EditingControlDataGridView = grid
            ctl.EditingControlValueChanged = False
        End Sub

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(CalendarEditingControl)
            End Get
        End Property
    End Class

    Public Class CalendarEditingControl
        Inherits DateTimePicker
        Implements IDataGridViewEditingControl

        Public Sub New()
            Format = DateTimePickerFormat.Short
        End Sub

        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Value.ToShortDateString()
            End Get
            Set(v As Object)
                If TypeOf v Is String Then Value = Date.Parse(CStr(v))
            End Set
        End Property

        Public Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return EditingControlFormattedValue
        End Function

        Public Sub ApplyCellStyleToEditingControl(style As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = style.Font
        End Sub

        Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex

        Public Function EditingControlWantsInputKey(key As Keys, dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case key And Keys.KeyCode
                Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                    Return True
                Case Else
                    Return Not dataGridViewWantsInputKey
            End Select
        End Function

        Public Sub PrepareEditingControlForEdit(selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        End Sub

        Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView

        Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged

        Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return MyBase.Cursor
            End Get
        End Property

        Protected Overrides Sub OnValueChanged(eventargs As EventArgs)
            EditingControlValueChanged = True
            If EditingControlDataGridView IsNot Nothing Then EditingControlDataGridView.NotifyCurrentCellDirty(True)
            MyBase.OnValueChanged(eventargs)
        End Sub
    End Class

End Namespace

Namespace TORTERIO.ADGV

    Public Enum ADGVColumnHeaderCellBehavior
        [Default]
        Both
    End Enum

    Public Enum ADGVFilterMenuDateTimeGrouping
        Year
        MonthOverYear
    End Enum

    ''' <summary>The host's filter-and-sort grid; the plug-in sets only its defaults, so it is a plain grid here.</summary>
    Public Class AdvancedDataGridView
        Inherits DataGridView
        Public Property DefaultCellBehavior As ADGVColumnHeaderCellBehavior
        Public Property DefaultDateTimeGrouping As ADGVFilterMenuDateTimeGrouping
        Public Property SortDescription As Dictionary(Of String, String)

        Public Overrides Sub Sort(ByVal column As DataGridViewColumn, ByVal direction As System.ComponentModel.ListSortDirection)
            If TORTERIO.GridSort.Sortable(Me, column) Then MyBase.Sort(column, direction)
        End Sub

        ''' <summary>A right mouse press on a cell asks for the cell's context menu, as .NET's grid does (Mono's never does).</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim hit = HitTest(e.X, e.Y)
            If e.Button = MouseButtons.Right AndAlso hit.Type = DataGridViewHitTestType.Cell Then OnCellContextMenuStripNeeded(New DataGridViewCellContextMenuStripNeededEventArgs(hit.ColumnIndex, hit.RowIndex))
            MyBase.OnMouseDown(e)
        End Sub

        Private m_rightClick As Boolean

        ''' <summary>A click of the right button on a cell's content is no content click, as in .NET's grid (Mono's raises one for any button).</summary>
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            m_rightClick = e.Button = MouseButtons.Right
            MyBase.OnMouseClick(e)
            m_rightClick = False
        End Sub

        Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
            If Not m_rightClick Then MyBase.OnCellContentClick(e)
        End Sub
    End Class

End Namespace
