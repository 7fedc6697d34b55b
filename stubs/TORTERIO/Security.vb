' Stand-in for the host's sign-in and rights module (DRARALIOSecure, Secure.Interface). A sign-in service is not
' rebuilt: the current user and the policy per right name come from settings that the start program (or a test)
' sets; by default a level-100 user with read and write.
Imports Secure.Interface

Namespace Secure.Interface
    Public Interface ISecurityPolicy
        ReadOnly Property GroupLevel As Integer
        ReadOnly Property AllowRead As Boolean
        ReadOnly Property AllowWrite As Boolean
    End Interface

    Public Class DRARALIOSecurityPolicy
        Implements ISecurityPolicy
        Public Sub New(ByVal groupLevel As Integer, ByVal allowRead As Boolean, ByVal allowWrite As Boolean)
            Me.GroupLevel = groupLevel : Me.AllowRead = allowRead : Me.AllowWrite = allowWrite
        End Sub
        Public ReadOnly Property GroupLevel As Integer Implements ISecurityPolicy.GroupLevel
        Public ReadOnly Property AllowRead As Boolean Implements ISecurityPolicy.AllowRead
        Public ReadOnly Property AllowWrite As Boolean Implements ISecurityPolicy.AllowWrite
    End Class
End Namespace

Namespace DRARALIOSecure

    Public Class SecurityUser
        Public Property ID As Integer
        Public Property Name As String
        Public Property PNR As String
    End Class

    Public Class DRARALIOSecurityProvider
        Public Shared Property CurrentUser As New SecurityUser With {.ID = 1, .Name = "admin", .PNR = ""}
        ''' <summary>The policy for names without an entry in Policies.</summary>
        Public Shared Property DefaultPolicy As New DRARALIOSecurityPolicy(100, True, True)
        Public Shared ReadOnly Policies As New Dictionary(Of String, DRARALIOSecurityPolicy)(StringComparer.OrdinalIgnoreCase)

        Public Shared Function GetInheritedSecPolicy(ByVal name As String) As DRARALIOSecurityPolicy
            Dim p As DRARALIOSecurityPolicy = Nothing
            If Policies.TryGetValue(name, p) Then Return p
            Return DefaultPolicy
        End Function

        ''' <summary>The policy of a right for one Liegenschaft (project); entries "name|liegId" take precedence.</summary>
        Public Shared Function GetInheritedSecPolicyProjectDependend(ByVal name As String, ByVal liegId As Object) As DRARALIOSecurityPolicy
            Dim p As DRARALIOSecurityPolicy = Nothing
            If Policies.TryGetValue(name & "|" & Convert.ToString(liegId), p) Then Return p
            Return GetInheritedSecPolicy(name)
        End Function
    End Class

End Namespace
