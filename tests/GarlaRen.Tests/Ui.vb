Imports System.Reflection
Imports System.Threading

''' <summary>Drives the windows as a user would: pumps messages and answers modal dialogs and message boxes from a
''' timer that finds them in Application.OpenForms.</summary>
Public Class Ui
    Implements IDisposable

    ''' <summary>Texts of the message boxes that were answered.</summary>
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly m_handlers As New Queue(Of Func(Of Form, Boolean))
    Private ReadOnly m_seen As New HashSet(Of Form)
    Private WithEvents m_timer As New System.Windows.Forms.Timer With {.Interval = 50}

    Public Sub New(ParamArray handlers As Func(Of Form, Boolean)())
        For Each f As Form In Application.OpenForms
            m_seen.Add(f)
        Next
        For Each h In handlers
            m_handlers.Enqueue(h)
        Next
        m_timer.Start()
    End Sub

    ''' <summary>The start program's window with a new SmMain, shown and loaded.</summary>
    Public Shared Function OpenMain() As Start.HostForm
        Dim f As New Start.HostForm
        f.Show()
        Pump()
        Return f
    End Function

    Public Shared Sub Pump(Optional ByVal times As Integer = 10)
        For i = 1 To times
            Application.DoEvents()
            Thread.Sleep(5)
        Next
    End Sub

    Public Shared Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType.Name = "MessageBoxForm"
    End Function

    Public Shared Function MessageText(ByVal f As Form) As String
        Dim fi = f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
    End Function

    ''' <summary>Answers the next message box with the result.</summary>
    Public Function Msg(Optional ByVal result As DialogResult = DialogResult.OK) As Func(Of Form, Boolean)
        Return Function(f)
                   If Not IsMessageBox(f) Then Return False
                   Messages.Add(MessageText(f))
                   f.DialogResult = result
                   Return True
               End Function
    End Function

    ''' <summary>Handles the next dialog of type T (or, for T = Form, any non-message-box form).</summary>
    Public Shared Function Dlg(Of T As Form)(ByVal act As Action(Of T)) As Func(Of Form, Boolean)
        Return Function(f)
                   If IsMessageBox(f) OrElse Not TypeOf f Is T Then Return False
                   act(CType(f, T))
                   Return True
               End Function
    End Function

    Public Sub Add(ByVal handler As Func(Of Form, Boolean))
        m_handlers.Enqueue(handler)
    End Sub

    Private Sub m_timer_Tick(sender As Object, e As EventArgs) Handles m_timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If m_seen.Contains(f) OrElse Not f.Visible Then Continue For
            m_seen.Add(f)
            If m_handlers.Count > 0 Then
                If m_handlers.Peek()(f) Then
                    m_handlers.Dequeue()
                    Return
                End If
            End If
            ' Unexpected message boxes are recorded and closed, so a test fails on its checks instead of hanging.
            If IsMessageBox(f) Then
                Messages.Add(MessageText(f))
                f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    ''' <summary>Answers the next file dialog (Mono's OpenFileDialog form) with the file (written first: the dialog opens only a file that exists).</summary>
    Public Shared Function Pick(ByVal path As String) As Func(Of Form, Boolean)
        If Not IO.File.Exists(path) Then IO.File.WriteAllText(path, "")
        Return Function(f)
                   If f.GetType.Name <> "DialogForm" Then Return False
                   ' Types the name into the dialog's file box and presses "Open".
                   ' The dialog finishes loading first; it would otherwise reset the typed name.
                   Ui.Pump(20)
                   Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
                   Dim dlg = f.GetType.GetField("owner", flags).GetValue(f)
                   CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = path
                   GetType(FileDialog).GetMethod("OnClickOpenSaveButton", flags).Invoke(dlg, {Nothing, EventArgs.Empty})
                   Return True
               End Function
    End Function

    ''' <summary>The report viewer on a form, if any.</summary>
    Public Shared Function Viewer(ByVal c As Control) As Microsoft.Reporting.WinForms.ReportViewer
        If TypeOf c Is Microsoft.Reporting.WinForms.ReportViewer Then Return CType(c, Microsoft.Reporting.WinForms.ReportViewer)
        For Each ch As Control In c.Controls
            Dim v = Viewer(ch)
            If v IsNot Nothing Then Return v
        Next
        Return Nothing
    End Function

    ''' <summary>The text the report viewer shows.</summary>
    Public Shared Function ReportText(ByVal v As Microsoft.Reporting.WinForms.ReportViewer) As String
        Return v.Controls.OfType(Of TextBox).First.Text
    End Function

    ''' <summary>Answers the next window showing a report: once the report is shown, keeps its text and closes it.</summary>
    Public Shared Function Report(ByVal texts As List(Of String)) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim v = Viewer(f)
                   If v Is Nothing Then Return False
                   Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
                   Dim ticks = 0
                   ' A report that stays empty (its data failed) is taken as it is after five seconds.
                   AddHandler t.Tick, Sub()
                                          ticks += 1
                                          If ReportText(v) = "" AndAlso ticks < 100 Then Return
                                          t.Stop()
                                          texts.Add(ReportText(v))
                                          f.Close()
                                      End Sub
                   t.Start()
                   Return True
               End Function
    End Function

    ''' <summary>A click on a cell's content, or on the column's header (row -1), down, up and click through the grid's own
    ''' mouse handling (its tab shown first).</summary>
    Public Shared Sub GridClick(ByVal dg As DataGridView, ByVal column As String, ByVal row As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Dim page As Control = dg
        While page IsNot Nothing AndAlso Not TypeOf page Is TabPage
            page = page.Parent
        End While
        If page IsNot Nothing Then CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
        Pump()
        Dim r = dg.GetCellDisplayRectangle(dg.Columns(column).Index, row, False)
        If row >= 0 Then
            Dim c = dg.Rows(row).Cells(column).ContentBounds
            r = New Drawing.Rectangle(r.X + c.X, r.Y + c.Y, c.Width, c.Height)
        End If
        Dim e As New MouseEventArgs(button, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        Raise(dg, "OnMouseDown", e) : Raise(dg, "OnMouseUp", e) : Raise(dg, "OnMouseClick", e)
        Pump()
    End Sub

    ''' <summary>Raises a control's protected On... method (a cell click, a mouse press) as the user's action would.</summary>
    Public Shared Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        Dim t = target.GetType
        While t.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType}, Nothing) Is Nothing
            t = t.BaseType
        End While
        t.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>Finds a control by name below a parent.</summary>
    Public Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True).FirstOrDefault, T)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timer.Stop()
        m_timer.Dispose()
    End Sub
End Class
