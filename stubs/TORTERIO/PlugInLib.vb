' Stand-in for the host's plug-in library (TORTERIO.PlugInLib): the plug-in base control, the plug-in manager
' with its providers, published properties, help and paths. The host program itself is not available here.
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument

Namespace TORTERIO.PlugInLib

    <AttributeUsage(AttributeTargets.Class)>
    Public Class PlugInInfoAttribute
        Inherits Attribute
        Public Sub New(ByVal name As String, ByVal visible As Boolean, ByVal caption As String, ByVal docked As Boolean, ByVal group As String, ByVal hidden As Boolean)
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SecurityInfoAttribute
        Inherits Attribute
        Public ReadOnly Names As String()
        Public Sub New(ByVal names As String())
            Me.Names = names
        End Sub
    End Class

    ''' <summary>Base of a plug-in's main control; the host hands it the plug-in manager and tells it of plan changes.</summary>
    Public Class AbstractPlugInUC
        Inherits UserControl
        Public Property PlugInManager As PlugInManager = PlugInManager.Instance
        Public Overridable Sub SelectedGraphElementsChanged(ByVal Elements As TORTERIO.TORTERIOCollections.TORTERIOHashArrayList)
        End Sub
        Public Overridable Sub XMLDocChanged(ByVal CurrXMLDoc As XMLDoc)
        End Sub
    End Class

    Public Class PlugInManager
        Public Shared Property Instance As New PlugInManager
        Public Shared Property ReportsPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "GarlaRen", "Reports")
        Public Shared Property AppDataPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "GarlaRen", "AppData")
        Public Property SecurityProvider As New DRARALIOSecure.DRARALIOSecurityProvider
        Public ReadOnly ElementsDataProviders As New Dictionary(Of String, IElementsDataProvider)
        Public ReadOnly SearchProviders As New Dictionary(Of Guid, TORTERIO.Search.SearchProviderBase)
        ''' <summary>Published properties per element id: category -> (name -> value), one value per element and name.</summary>
        Public Shared ReadOnly Published As New Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, PropertyValue)))
        ''' <summary>Raised when an element's published properties change (the plan list shows them).</summary>
        Public Shared Event InformationPublished(ByVal elementId As String)
        ''' <summary>Raised when the plug-in asks to open a drawing or to zoom to an element (the plan stand-in answers).</summary>
        Public Shared Event DrawingRequested(ByVal path As String)
        Public Shared Event ZoomRequested(ByVal element As Object)

        Public Sub PublishInformation(ByVal source As String, ByVal category As String, ByVal elementId As String, ByVal values As Dictionary(Of String, PropertyValue))
            If elementId Is Nothing Then Return
            If Not Published.ContainsKey(elementId) Then Published(elementId) = New Dictionary(Of String, Dictionary(Of String, PropertyValue))
            If values Is Nothing Then
                Published(elementId).Remove(category)
            Else
                ' The host shows one current value per element and property: a new value replaces the property
                ' wherever the element had it.
                For Each c In Published(elementId).Values
                    For Each name In values.Keys
                        c.Remove(name)
                    Next
                Next
                Published(elementId)(category) = New Dictionary(Of String, PropertyValue)(values)
            End If
            RaiseEvent InformationPublished(elementId)
        End Sub

        ''' <summary>Answers "rkvid:ID" with the path of the drawing that holds the element.</summary>
        Public Shared Function QueryInformation(ByVal query As String, ByVal target As String, ByVal source As String) As Object
            Dim id As String = query.Substring(query.IndexOf(":"c) + 1)
            Dim doc = XMLDoc.CurrentXMLDoc
            If query.StartsWith("dwf_node:") Then
                If doc Is Nothing OrElse String.IsNullOrEmpty(doc.XMLPath) OrElse FMCommonPath(doc.XMLPath) <> id Then Return Nothing
                Return New TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode With {.ClassId = 10, .RKVId = doc.FloorId}
            End If
            If doc IsNot Nothing AndAlso doc.GraphDoc.GraphObjects.Any(Function(g) g.RKVId.StartsWith(id)) Then Return FMCommonPath(doc.XMLPath)
            Return XMLDoc.FindDrawingOf(id)
        End Function

        Private Shared Function FMCommonPath(ByVal p As String) As String
            Return TORTERIO.BLL.FMCommon.GetDWFPath(p)
        End Function

        Public Shared Sub OpenDrawing(ByVal path As String)
            RaiseEvent DrawingRequested(path)
        End Sub

        Public Shared Sub ZoomOnElement(ByVal element As Object, ByVal factor As Integer)
            RaiseEvent ZoomRequested(element)
        End Sub

        ''' <summary>Help files of the host are not available; the request is only logged.</summary>
        Public Shared Sub ShowHelp(ByVal owner As Control, ByVal link As String)
            Debug.WriteLine("Hilfe: " & link)
        End Sub
    End Class

End Namespace
