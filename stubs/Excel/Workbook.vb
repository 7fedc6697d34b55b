' Stand-in for Excel's COM automation objects below the application: workbook, its sheets, a worksheet and a
' range of cells, as the plug-in uses them late bound. The content is held and saved by EPPlus.
Imports OfficeOpenXml

Public Class Workbook
    Friend ReadOnly App As Application
    Friend ReadOnly FullName As String
    Friend ActiveSheet As Worksheet
    Private ReadOnly m_Package As ExcelPackage

    Friend Sub New(app As Application, path As String)
        Me.App = app
        FullName = path
        m_Package = New ExcelPackage(New IO.FileInfo(path))
        Sheets = New Sheets(Me, m_Package.Workbook.Worksheets)
        If Sheets.Count > 0 Then ActiveSheet = Sheets(Math.Min(m_Package.Workbook.View.ActiveTab + 1, Sheets.Count))
    End Sub

    Public ReadOnly Property Sheets As Sheets

    ''' <summary>Closes the workbook, writing it back to its file only when SaveChanges is True.</summary>
    Public Sub Close(Optional SaveChanges As Object = Nothing)
        If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then m_Package.Save()
        m_Package.Dispose()
        App.Workbooks.Remove(Me)
    End Sub
End Class

''' <summary>A workbook's sheets: Sheets(i) (1-based) and Sheets.Count.</summary>
Public Class Sheets
    Private ReadOnly m_Book As Workbook
    Private ReadOnly m_Sheets As ExcelWorksheets

    Friend Sub New(book As Workbook, sheets As ExcelWorksheets)
        m_Book = book
        m_Sheets = sheets
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As Worksheet
        Get
            If index < 1 OrElse index > m_Sheets.Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
            Return New Worksheet(m_Book, m_Sheets(index))
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return m_Sheets.Count
        End Get
    End Property
End Class

Public Class Worksheet
    Friend ReadOnly Book As Workbook
    Friend ReadOnly Sheet As ExcelWorksheet

    Friend Sub New(book As Workbook, sheet As ExcelWorksheet)
        Me.Book = book
        Me.Sheet = sheet
    End Sub

    ''' <summary>Makes this the active sheet of its workbook.</summary>
    Public Sub [Select]()
        Book.ActiveSheet = Me
        Book.App.Redraw()
    End Sub

    ''' <summary>From the first to the last used cell, A1 on an empty sheet.</summary>
    Public ReadOnly Property UsedRange As Range
        Get
            Dim d = Sheet.Dimension
            If d Is Nothing Then Return New Range(Me, 1, 1, 1, 1)
            Return New Range(Me, d.Start.Row, d.Start.Column, d.End.Row, d.End.Column)
        End Get
    End Property

    Public ReadOnly Property Cells(row As Integer, column As Integer) As Range
        Get
            Return New Range(Me, row, column, row, column)
        End Get
    End Property

    ''' <summary>Range("A1:B5"), or the block spanning two ranges: Range(Cells(1, 1), Cells(r, c)).</summary>
    Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
        Get
            Dim a = Global.ExcelStandIn.Range.Parse(Me, Cell1)
            Dim b = If(Cell2 Is Nothing, a, Global.ExcelStandIn.Range.Parse(Me, Cell2))
            Return New Range(Me, Math.Min(a.Row1, b.Row1), Math.Min(a.Col1, b.Col1), Math.Max(a.Row2, b.Row2), Math.Max(a.Col2, b.Col2))
        End Get
    End Property
End Class

''' <summary>A block of cells. Value and Value2 give one cell's value, or for several cells a 1-based array
''' (row, column); empty cells are Nothing, text cells String, numbers Double.</summary>
Public Class Range
    Private ReadOnly m_Sheet As Worksheet
    Friend ReadOnly Row1, Col1, Row2, Col2 As Integer

    Friend Sub New(sheet As Worksheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
        m_Sheet = sheet
        Me.Row1 = row1 : Me.Col1 = col1 : Me.Row2 = row2 : Me.Col2 = col2
    End Sub

    ''' <summary>A range as given, or one from an address such as "A1:BZ1000".</summary>
    Friend Shared Function Parse(sheet As Worksheet, cell As Object) As Range
        If TypeOf cell Is Range Then Return cell
        Dim a = New ExcelAddress(CStr(cell))
        Return New Range(sheet, a.Start.Row, a.Start.Column, a.End.Row, a.End.Column)
    End Function

    Public ReadOnly Property Rows As Range
        Get
            Return New Range(m_Sheet, Row1, Col1, Row2, Col1)
        End Get
    End Property

    Public ReadOnly Property Columns As Range
        Get
            Return New Range(m_Sheet, Row1, Col1, Row1, Col2)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return (Row2 - Row1 + 1) * (Col2 - Col1 + 1)
        End Get
    End Property

    Public ReadOnly Property Value As Object
        Get
            Return Read(False)
        End Get
    End Property

    ''' <summary>As Value, but dates as Double. Setting it with an array fills the range from the array's
    ''' top left; a single value fills every cell.</summary>
    Public Property Value2 As Object
        Get
            Return Read(True)
        End Get
        Set(value As Object)
            Write(value)
        End Set
    End Property

    Private Function Read(asValue2 As Boolean) As Object
        Dim ws = m_Sheet.Sheet
        If Count = 1 Then Return CellValue(ws.GetValue(Row1, Col1), asValue2)
        Dim arr = Array.CreateInstance(GetType(Object), {Row2 - Row1 + 1, Col2 - Col1 + 1}, {1, 1})
        Dim d = ws.Dimension
        If d Is Nothing Then Return arr
        ' Only the used part of the sheet holds values; the rest of the array stays Nothing.
        For r = Math.Max(Row1, d.Start.Row) To Math.Min(Row2, d.End.Row)
            For c = Math.Max(Col1, d.Start.Column) To Math.Min(Col2, d.End.Column)
                arr.SetValue(CellValue(ws.GetValue(r, c), asValue2), r - Row1 + 1, c - Col1 + 1)
            Next
        Next
        Return arr
    End Function

    Private Shared Function CellValue(v As Object, asValue2 As Boolean) As Object
        If asValue2 AndAlso TypeOf v Is Date Then Return CDate(v).ToOADate()
        Return v
    End Function

    Private Sub Write(value As Object)
        Dim ws = m_Sheet.Sheet
        Dim d = ws.Dimension
        Dim arr = TryCast(value, Array)
        For r = Row1 To Row2
            For c = Col1 To Col2
                Dim v = value
                If arr IsNot Nothing Then
                    Dim i = r - Row1 + arr.GetLowerBound(0), j = c - Col1 + arr.GetLowerBound(1)
                    If i > arr.GetUpperBound(0) OrElse j > arr.GetUpperBound(1) Then Continue For
                    v = arr.GetValue(i, j)
                End If
                ' An empty value only clears a cell inside the used part of the sheet.
                If v IsNot Nothing OrElse (d IsNot Nothing AndAlso r <= d.End.Row AndAlso c <= d.End.Column AndAlso ws.GetValue(r, c) IsNot Nothing) Then
                    ws.SetValue(r, c, v)
                End If
            Next
        Next
        m_Sheet.Book.App.Redraw()
    End Sub
End Class
