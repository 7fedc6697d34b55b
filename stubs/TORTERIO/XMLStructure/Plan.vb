' Stand-in for the host's project and CAD plan structures (TORTERIO.XMLStructure, TORTERIO2DEngine): the active
' project with its data sources, the opened drawing with its graph objects (RKV id, Gewerk id) and the selection.
' The CAD plan itself is not rebuilt: the start program fills the drawing from the host's item tables and shows it
' as a list.
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

Namespace TORTERIO.XMLStructure

    Public Class XMLProject
        Public Shared Property ActiveProject As XMLProject
        Private ReadOnly m_sources As New Dictionary(Of String, TORTERIODataSource)(StringComparer.OrdinalIgnoreCase)
        Public Sub AddDataSource(ByVal ds As TORTERIODataSource)
            m_sources(ds.Name) = ds
        End Sub
        Public Function GetDataSource(ByVal name As String) As TORTERIODataSource
            Dim ds As TORTERIODataSource = Nothing
            m_sources.TryGetValue(name, ds)
            Return ds
        End Function
    End Class

    ''' <summary>A provider that publishes element data for drawings (registered with the plug-in manager).</summary>
    Public Interface IElementsDataProvider
        ReadOnly Property Name As String
        ReadOnly Property ProvidedName As String
        ReadOnly Property ProvidedName2 As String
        ReadOnly Property ProvidedName3 As String
        Function PublishData(ByVal data As IList) As Integer
        Function PublishData(ByVal doc As XMLDocument.XMLDoc) As Integer
        Function PublishAll(ByVal doc As XMLDocument.XMLDoc) As Integer
        Function QueryData(ByVal doc As XMLDocument.XMLDoc) As Object
        ReadOnly Property SupportsPublishDataByData As Boolean
        ReadOnly Property SupportsPublishDataByDoc As Boolean
        ReadOnly Property SupportsPulishAll As Boolean
        ReadOnly Property SupportsQuery As Boolean
    End Interface

End Namespace

Namespace TORTERIO.XMLStructure.XMLDocument

    ''' <summary>An opened drawing: its path and graph objects. The host always has a current one (empty before a drawing is opened).</summary>
    Public Class XMLDoc
        Public Shared Property CurrentXMLDoc As New XMLDoc
        ''' <summary>Drawing path per element id prefix, for elements of drawings not opened now.</summary>
        Public Shared ReadOnly DrawingsByElement As New Dictionary(Of String, String)
        Public Property XMLPath As String
        ''' <summary>The floor (Geschoss) the drawing shows.</summary>
        Public Property FloorId As String
        Public ReadOnly Property GraphDoc As New GraphDocument
        Public Shared Function FindDrawingOf(ByVal id As String) As String
            For Each kv In DrawingsByElement
                If kv.Key.StartsWith(id) OrElse id.StartsWith(kv.Key) Then Return kv.Value
            Next
            Return ""
        End Function
    End Class

    Public Class GraphDocument
        Public ReadOnly Property GraphObjects As New List(Of TORTERIOGBase)
        ''' <summary>The elements the user selected in the plan.</summary>
        Public ReadOnly Property Selection As New List(Of TORTERIOGBase)
    End Class

End Namespace

Namespace TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

    ''' <summary>A graph object of the drawing: a door, window, piece of furniture or room.</summary>
    Public Class TORTERIOGBase
        Public Property RKVId As String
        Public Property GewerkID As Integer
        Public Property Name As String
        ''' <summary>Liegenschaft, Objekt and floor (Geschoss) the element belongs to, from the host's item tables.</summary>
        Public Property LiegId As String
        Public Property ObjId As String
        Public Property FloorId As String
        Public Shared Event SelectRequested(ByVal element As TORTERIOGBase)
        Public Sub New(ByVal rkvId As String, ByVal gewerkId As Integer, ByVal name As String)
            Me.RKVId = rkvId : Me.GewerkID = gewerkId : Me.Name = name
        End Sub
        Public Sub SelectMe(ByVal addToSelection As Boolean)
            RaiseEvent SelectRequested(Me)
        End Sub
        Public Overrides Function ToString() As String
            Return Name & " (" & RKVId & ")"
        End Function
    End Class

End Namespace
