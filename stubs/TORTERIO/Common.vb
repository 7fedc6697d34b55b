' Stand-in for the host's common types: published property values, settings (PropertyService, SessionService),
' logging (LogHandler), clipboard helper and the hash list of selected plan elements.
Namespace TORTERIO

    ''' <summary>A property the plug-in publishes for a plan element (shown by the plan and usable for colouring).</summary>
    Public Class PropertyValue
        Public Property Name As String
        Public Property Value As Object
        Public Property Caption As String
        Public Property Description As String
        Public Property Category As String
        Public Property DataType As String
        Public Sub New(ByVal name As String, ByVal value As Object, ByVal caption As String, ByVal description As String, ByVal category As String, ByVal dataType As String)
            Me.Name = name : Me.Value = value : Me.Caption = caption : Me.Description = description : Me.Category = category : Me.DataType = dataType
        End Sub
        Public Overrides Function ToString() As String
            Return Caption & ": " & Convert.ToString(Value)
        End Function
    End Class

    ''' <summary>The host's settings store: values kept by name, with the caller's default where none is set.</summary>
    Public Class PropertyService
        Public Shared ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Public Shared Function [Get](Of T)(ByVal name As String, ByVal defaultValue As T) As T
            If Values.ContainsKey(name) AndAlso Values(name) IsNot Nothing Then Return CType(Values(name), T)
            Return defaultValue
        End Function
        Public Shared Sub [Set](Of T)(ByVal name As String, ByVal value As T)
            Values(name) = value
        End Sub
    End Class

    ''' <summary>Settings kept for the running session.</summary>
    Public Class SessionService
        Inherits PropertyService
    End Class

    Public Class LogHandler
        Public Shared Sub ShowError(ByVal source As Type, ByVal text As String, Optional ByVal ex As Exception = Nothing)
            LogError(source, text, ex)
            MsgBox(text, MsgBoxStyle.Critical, "Fehler")
        End Sub
        Public Shared Sub LogError(ByVal source As Type, ByVal text As String, Optional ByVal ex As Exception = Nothing)
            Console.Error.WriteLine(source.Name & ": " & text & If(ex Is Nothing, "", " " & ex.ToString))
        End Sub
    End Class

End Namespace

Namespace TORTERIO.Utilites
    Public Class Clipboard
        Public Shared Sub SetText(ByVal text As String)
            System.Windows.Forms.Clipboard.SetText(text)
        End Sub
    End Class
End Namespace

Namespace TORTERIO.TORTERIOCollections
    ''' <summary>The plan's selected elements.</summary>
    Public Class TORTERIOHashArrayList
        Inherits ArrayList
    End Class
End Namespace
