' The host's main window, reduced to what the plug-in needs: SmMain on the left; on the right the plan stand-in
' (the drawings and their doors, windows, furniture and rooms from the host's item tables, selectable, with the
' properties the plug-in published for the selected element) and the host's search box.
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.Search
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

Public Class HostForm
    Inherits Form

    Public ReadOnly Main As New GarlaRen.SmMain
    Public ReadOnly cbZeichnung As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
    Public ReadOnly lbPlan As New ListBox With {.Dock = DockStyle.Fill, .SelectionMode = SelectionMode.MultiExtended, .IntegralHeight = False}
    Public ReadOnly tbEigenschaften As New TextBox With {.Dock = DockStyle.Bottom, .Multiline = True, .ReadOnly = True, .Height = 120, .ScrollBars = ScrollBars.Vertical}
    Public ReadOnly tbSuche As New TextBox With {.Dock = DockStyle.Top}
    Public ReadOnly cbSuchfeld As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
    Public ReadOnly lbTreffer As New ListBox With {.Dock = DockStyle.Bottom, .Height = 140, .IntegralHeight = False}
    Private m_selecting As Boolean

    Public Sub New()
        Text = "Schlüsselmanagement (Start)"
        ' All of SmMain (about 1,207 px under Mono's fonts) beside the plan list, on a 1600 px screen.
        Size = New Size(1580, 900)
        Dim split As New SplitContainer With {.Dock = DockStyle.Fill, .SplitterDistance = 1150}
        Main.Dock = DockStyle.Fill
        split.Panel1.Controls.Add(Main)
        split.Panel2.Controls.AddRange({lbPlan, tbEigenschaften, lbTreffer, tbSuche, cbSuchfeld, cbZeichnung})
        Controls.Add(split)
        Dim zoom As PlugInManager.ZoomRequestedEventHandler = Sub(el) SelectElement(TryCast(el, TORTERIOGBase))
        Dim published As PlugInManager.InformationPublishedEventHandler = Sub(id) ShowProperties()
        AddHandler PlugInManager.DrawingRequested, AddressOf OpenDrawing
        AddHandler PlugInManager.ZoomRequested, zoom
        AddHandler TORTERIOGBase.SelectRequested, AddressOf SelectElement
        AddHandler PlugInManager.InformationPublished, published
        ' The host's events are shared: a closed window stops answering them.
        AddHandler Disposed, Sub()
                                 RemoveHandler PlugInManager.DrawingRequested, AddressOf OpenDrawing
                                 RemoveHandler PlugInManager.ZoomRequested, zoom
                                 RemoveHandler TORTERIOGBase.SelectRequested, AddressOf SelectElement
                                 RemoveHandler PlugInManager.InformationPublished, published
                             End Sub
        AddHandler cbZeichnung.SelectedIndexChanged, Sub() OpenDrawing(CStr(cbZeichnung.SelectedItem))
        AddHandler lbPlan.SelectedIndexChanged, AddressOf PlanSelectionChanged
        AddHandler tbSuche.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then Search(tbSuche.Text)
        AddHandler lbTreffer.DoubleClick, Sub() If TypeOf lbTreffer.SelectedItem Is RKVElement Then BLL.FMCommon.ZoomToElement(CType(lbTreffer.SelectedItem, RKVElement).RKVId, PlugInManager.Instance, "Suche")
        AddHandler Load, AddressOf HostForm_Load
    End Sub

    Private Sub HostForm_Load(sender As Object, e As EventArgs)
        For Each p In PlugInManager.Instance.SearchProviders.Values
            For Each par In p.Parameters
                cbSuchfeld.Items.Add(par.Caption)
            Next
        Next
        If cbSuchfeld.Items.Count > 0 Then cbSuchfeld.SelectedIndex = 0
        For Each r As DataRow In DataSource.RunQuery("select distinct dwg_pfad from t_items_area order by dwg_pfad").Rows
            cbZeichnung.Items.Add(r(0).ToString)
        Next
        ' The host knows the drawing of every floor (QueryInformation answers with it for elements not opened now).
        XMLDoc.DrawingsByElement.Clear()
        For Each r As DataRow In DataSource.RunQuery("select distinct geschoss_id, dwg_pfad from qrr_planelemente").Rows
            XMLDoc.DrawingsByElement(r(0).ToString) = BLL.FMCommon.GetDWFPath(r(1).ToString)
        Next
    End Sub

    Private ReadOnly Property DataSource As TORTERIODataSource
        Get
            Return XMLProject.ActiveProject.GetDataSource(Host.DataSourceName)
        End Get
    End Property

    ''' <summary>Opens a drawing: its graph objects from the host's item tables; the plug-in and the data providers are told.</summary>
    Public Sub OpenDrawing(ByVal path As String)
        ' The plug-in asks for a drawing by its DWF path.
        path = If(cbZeichnung.Items.Cast(Of String).FirstOrDefault(Function(d) BLL.FMCommon.GetDWFPath(d) = path), path)
        If XMLDoc.CurrentXMLDoc IsNot Nothing AndAlso XMLDoc.CurrentXMLDoc.XMLPath = path Then Return
        Dim doc As New XMLDoc With {.XMLPath = path}
        For Each r As DataRow In DataSource.RunQuery("select rkv_id, gewerk_id, name, lieg_id, obj_id, geschoss_id from qrr_planelemente where dwg_pfad = @p order by gewerk_id, name", DataSource.GetNewParameter("@p", path)).Rows
            doc.GraphDoc.GraphObjects.Add(New TORTERIOGBase(r("rkv_id").ToString, CInt(r("gewerk_id")), r("name").ToString) With {.LiegId = r("lieg_id").ToString, .ObjId = r("obj_id").ToString, .FloorId = r("geschoss_id").ToString})
            doc.FloorId = r("geschoss_id").ToString
        Next
        XMLDoc.CurrentXMLDoc = doc
        m_selecting = True
        lbPlan.Items.Clear()
        lbPlan.Items.AddRange(doc.GraphDoc.GraphObjects.ToArray)
        m_selecting = False
        If CStr(cbZeichnung.SelectedItem) <> path Then cbZeichnung.SelectedItem = path
        Main.XMLDocChanged(doc)
        For Each p In PlugInManager.Instance.ElementsDataProviders.Values
            p.PublishAll(doc)
        Next
    End Sub

    Private Sub PlanSelectionChanged(sender As Object, e As EventArgs)
        If m_selecting OrElse XMLDoc.CurrentXMLDoc Is Nothing Then Return
        Dim sel = XMLDoc.CurrentXMLDoc.GraphDoc.Selection
        sel.Clear()
        sel.AddRange(lbPlan.SelectedItems.Cast(Of TORTERIOGBase))
        Dim list As New TORTERIOCollections.TORTERIOHashArrayList
        list.AddRange(sel)
        Main.SelectedGraphElementsChanged(list)
        ShowProperties()
    End Sub

    ''' <summary>Selects the element in the plan list (zoom).</summary>
    Public Sub SelectElement(ByVal el As TORTERIOGBase)
        If el Is Nothing Then Return
        Dim i = lbPlan.Items.IndexOf(el)
        If i < 0 Then Return
        lbPlan.ClearSelected()
        lbPlan.SelectedIndex = i
    End Sub

    ''' <summary>The published properties of the selected elements.</summary>
    Private Sub ShowProperties()
        Dim lines As New List(Of String)
        For Each el As TORTERIOGBase In lbPlan.SelectedItems
            Dim cats As Dictionary(Of String, Dictionary(Of String, PropertyValue)) = Nothing
            If PlugInManager.Published.TryGetValue(el.RKVId, cats) Then
                For Each c In cats
                    lines.AddRange(c.Value.Values.Select(Function(v) el.Name & " " & v.ToString))
                Next
            End If
        Next
        tbEigenschaften.Text = String.Join(vbCrLf, lines)
    End Sub

    ''' <summary>The host's search: the chosen parameter of each registered provider gets the text ('*' as wildcard).</summary>
    Public Sub Search(ByVal text As String)
        lbTreffer.Items.Clear()
        For Each p In PlugInManager.Instance.SearchProviders.Values
            For Each par In p.Parameters
                par.Value = If(par.Caption = CStr(cbSuchfeld.SelectedItem), text, Nothing)
            Next
            Dim res = p.Search(p.Parameters)
            If res Is Nothing Then Continue For
            For Each entry In res.Entries
                lbTreffer.Items.Add(String.Join(" | ", res.Columns.Select(Function(c) entry.Row(c.Name).ToString)))
                lbTreffer.Items.AddRange(entry.Links)
            Next
        Next
    End Sub
End Class
