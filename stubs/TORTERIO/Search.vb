' Stand-in for the host's search framework (TORTERIO.Search): search providers registered with the plug-in
' manager, their parameters and result lists. The start program's search box calls the providers.
Imports System.Data

Namespace TORTERIO.Search

    Public Interface ISearchParameter
        ReadOnly Property Name As String
        ReadOnly Property Caption As String
        Property Value As String
    End Interface

    Public Class SearchParameter
        Implements ISearchParameter
        Public Sub New(ByVal name As String, ByVal caption As String, ByVal type As Type)
            Me.Name = name : Me.Caption = caption
        End Sub
        Public ReadOnly Property Name As String Implements ISearchParameter.Name
        Public ReadOnly Property Caption As String Implements ISearchParameter.Caption
        Public Property Value As String Implements ISearchParameter.Value
    End Class

    Public Class SearchResultColumn
        Public Sub New(ByVal name As String, ByVal caption As String, ByVal type As Type)
            Me.Name = name : Me.Caption = caption
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Caption As String
    End Class

    ''' <summary>A link of a result to a plan element (door, room).</summary>
    Public Class RKVElement
        Public Sub New(ByVal caption As String, ByVal rkvId As String, ByVal gewerkId As Integer)
            Me.Caption = caption : Me.RKVId = rkvId : Me.GewerkID = gewerkId
        End Sub
        Public ReadOnly Property Caption As String
        Public ReadOnly Property RKVId As String
        Public ReadOnly Property GewerkID As Integer
        Public Overrides Function ToString() As String
            Return "  → " & Caption
        End Function
    End Class

    Public Class SearchResultEntryForDataRow
        Public Sub New(ByVal row As DataRow, Optional ByVal links As RKVElement() = Nothing)
            Me.Row = row : Me.Links = If(links, New RKVElement() {})
        End Sub
        Public ReadOnly Property Row As DataRow
        Public ReadOnly Property Links As RKVElement()
    End Class

    Public Interface ISearchResultList
        ReadOnly Property Columns As List(Of SearchResultColumn)
        ReadOnly Property Entries As List(Of SearchResultEntryForDataRow)
    End Interface

    Public Class SearchResult
        Implements ISearchResultList
        Public ReadOnly Property Columns As New List(Of SearchResultColumn) Implements ISearchResultList.Columns
        Public ReadOnly Property Entries As New List(Of SearchResultEntryForDataRow) Implements ISearchResultList.Entries
        Public Sub InsertResultEntry(ByVal entry As SearchResultEntryForDataRow, ByVal index As Integer)
            Entries.Insert(index, entry)
        End Sub
    End Class

    Public MustInherit Class SearchProviderBase
        Protected m_Id As Guid
        Protected m_Name As String
        Protected m_DisplayName As String
        Protected m_Description As String
        Protected m_Parameters As List(Of ISearchParameter)
        Public ReadOnly Property Id As Guid
            Get
                Return m_Id
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property
        Public ReadOnly Property DisplayName As String
            Get
                Return m_DisplayName
            End Get
        End Property
        Public ReadOnly Property Parameters As List(Of ISearchParameter)
            Get
                Return m_Parameters
            End Get
        End Property
        Public MustOverride Function Search(ByVal Parameter As List(Of ISearchParameter)) As ISearchResultList
    End Class

End Namespace
