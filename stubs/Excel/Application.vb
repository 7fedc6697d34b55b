' Stand-in for Microsoft Excel's COM automation: the "Excel.Application" object that the plug-in gets from
' GetObject("", "Excel.Application") / CreateObject("Excel.Application") and drives late bound. Mono's
' CreateObject/GetObject make the class carrying this ProgId, found in a DLL lying directly in the running program's
' folder (AppDomain base directory) or in the folder of the assembly that calls CreateObject (GarlaRen.dll).
' Workbooks are xlsx content read and written with EPPlus, whatever the file's name (.xls, .xlsx, .xltx).
Imports System.Runtime.InteropServices
Imports OfficeOpenXml

<ProgId("Excel.Application")>
Public Class Application
    Private m_Visible As Boolean
    Private m_Window As Form
    Private ReadOnly m_Workbooks As Workbooks

    Public Sub New()
        m_Workbooks = New Workbooks(Me)
    End Sub

    Public ReadOnly Property Workbooks As Workbooks
        Get
            Return m_Workbooks
        End Get
    End Property

    ''' <summary>Workbooks(i) also as a statement of its own, which the late binder calls rather than gets.</summary>
    Public ReadOnly Property Workbooks(index As Integer) As Workbook
        Get
            Return m_Workbooks(index)
        End Get
    End Property

    Public ReadOnly Property ActiveWorkbook As Workbook
        Get
            Return m_Workbooks.Active
        End Get
    End Property

    Public ReadOnly Property ActiveSheet As Worksheet
        Get
            Return If(ActiveWorkbook Is Nothing, Nothing, ActiveWorkbook.ActiveSheet)
        End Get
    End Property

    ''' <summary>The sheets of the active workbook, as in Excel.</summary>
    Public ReadOnly Property Worksheets As Sheets
        Get
            Return ActiveWorkbook.Sheets
        End Get
    End Property

    ''' <summary>A visible Excel is a plain window showing the active sheet's cells.</summary>
    Public Property Visible As Boolean
        Get
            Return m_Visible
        End Get
        Set(value As Boolean)
            m_Visible = value
            Redraw()
        End Set
    End Property

    ''' <summary>Ends Excel: open workbooks are dropped unsaved and the window closes.</summary>
    Public Sub Quit()
        m_Workbooks.CloseAll()
        Visible = False
    End Sub

    Friend Sub Redraw()
        If Not m_Visible Then
            If m_Window IsNot Nothing Then m_Window.Close()
            m_Window = Nothing
            Return
        End If
        If m_Window Is Nothing OrElse m_Window.IsDisposed Then
            m_Window = New Form With {.Width = 800, .Height = 500}
            m_Window.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False})
            m_Window.Show()
        End If
        m_Window.Text = "Microsoft Excel" & If(ActiveWorkbook Is Nothing, "", " - " & IO.Path.GetFileName(ActiveWorkbook.FullName))
        Dim grid = CType(m_Window.Controls(0), DataGridView)
        grid.Rows.Clear()
        grid.ColumnCount = 0
        Dim ws = If(ActiveSheet Is Nothing, Nothing, ActiveSheet.Sheet)
        If ws Is Nothing OrElse ws.Dimension Is Nothing Then Return
        grid.ColumnCount = ws.Dimension.End.Column
        For c = 1 To grid.ColumnCount
            grid.Columns(c - 1).HeaderText = ExcelCellAddress.GetColumnLetter(c)
        Next
        For r = 1 To ws.Dimension.End.Row
            Dim row = r
            grid.Rows.Add(Enumerable.Range(1, grid.ColumnCount).Select(Function(c) CObj(Convert.ToString(ws.GetValue(row, c)))).ToArray())
            grid.Rows(r - 1).HeaderCell.Value = CStr(r)
        Next
    End Sub
End Class

''' <summary>The open workbooks: Workbooks(i) (1-based, in the order opened) and Workbooks.Open.</summary>
Public Class Workbooks
    Private ReadOnly m_App As Application
    Private ReadOnly m_List As New List(Of Workbook)
    Friend Active As Workbook

    Friend Sub New(app As Application)
        m_App = app
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As Workbook
        Get
            Return m_List(index - 1)
        End Get
    End Property

    ''' <summary>Opens the file and makes it the active workbook; a workbook already open is only activated.</summary>
    Public Function Open(Filename As String) As Workbook
        Dim path = IO.Path.GetFullPath(Filename)
        If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("'" & Filename & "' wurde nicht gefunden.", Filename)
        Active = m_List.FirstOrDefault(Function(w) String.Equals(w.FullName, path, StringComparison.OrdinalIgnoreCase))
        If Active Is Nothing Then
            Active = New Workbook(m_App, path)
            m_List.Add(Active)
        End If
        m_App.Redraw()
        Return Active
    End Function

    Friend Sub Remove(wb As Workbook)
        m_List.Remove(wb)
        If Active Is wb Then Active = m_List.LastOrDefault()
        m_App.Redraw()
    End Sub

    Friend Sub CloseAll()
        For Each wb In m_List.ToArray()
            wb.Close()
        Next
    End Sub
End Class
