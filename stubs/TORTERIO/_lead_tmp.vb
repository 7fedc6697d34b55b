' TEMP placeholders while helpers write the real files
Namespace TORTERIO.XMLStructure
Public Class TORTERIODataSource
Public Sub New(ByVal name As String, ByVal cs As String)
End Sub
Public Function RunQuery(ByVal sql As String, Optional ByVal p As System.Data.Common.DbParameter() = Nothing) As DataTable
Return Nothing
End Function
Public Function RunQueryTimeOut(ByVal sql As String, ByVal t As Integer) As DataTable
Return Nothing
End Function
Public Function ExcecuteNonQuery(ByVal sql As String, Optional ByVal p As System.Data.Common.DbParameter() = Nothing) As Integer
End Function
Public Function GetValue(ByVal sql As String, Optional ByVal p As System.Data.Common.DbParameter() = Nothing) As Object
End Function
Public Function GetFirstRow(ByVal sql As String, Optional ByVal p As System.Data.Common.DbParameter() = Nothing) As DataRow
End Function
Public Function GetNewParameter(ByVal n As String, ByVal v As Object) As System.Data.Common.DbParameter
End Function
Public Sub OpenConnection()
End Sub
Public Sub CloseConnection()
End Sub
Public Sub BeginTransaction()
End Sub
Public Sub CommitTransaction()
End Sub
Public Sub RollbackTransaction()
End Sub
Public ReadOnly Property Connection As System.Data.Common.DbConnection
Public ReadOnly Property Name As String
End Class
End Namespace
