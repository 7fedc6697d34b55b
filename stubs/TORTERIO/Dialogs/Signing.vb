' Stand-in for the host's document depot and signing service (TORTERIO.BLL.FMWebLayer, TORTERIO.BLL.Documents.Signing,
' TORTERIO.BLL.Report.ReportFormats). Signing is done by an outside device and service that is not rebuilt: the
' depot writes the document to a folder (setting "RKVView.Documents.DocServerPath", else the temp folder) with a
' t_doc_ext row, and a request counts as signed once its stored document exists.
Imports System.Threading.Tasks
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL.Report
    Public Enum ReportFormats
        Pdf
    End Enum
End Namespace

Namespace TORTERIO.BLL

    Public Class FMWebLayer
        ''' <summary>Stores the document for the person under category and word; returns its document id.</summary>
        Public Shared Function SaveToDocumentDepot(ByVal ds As TORTERIODataSource, ByVal bytes As Byte(), ByVal pnr As String, ByVal userId As Integer, ByVal description As String,
                                                   ByVal fileExt As String, ByVal title As String, ByVal wordId As Integer, ByVal categoryId As Integer) As Integer
            Dim folder As String = PropertyService.Get("RKVView.Documents.DocServerPath", IO.Path.Combine(IO.Path.GetTempPath(), "GarlaRen", "Dokumente"))
            IO.Directory.CreateDirectory(folder)
            Dim path As String = IO.Path.Combine(folder, Guid.NewGuid.ToString & fileExt)
            IO.File.WriteAllBytes(path, bytes)
            Return FMDocuments.AddDocument(ds, categoryId, wordId, pnr, title & fileExt, path, description)
        End Function
    End Class

End Namespace

Namespace TORTERIO.BLL.Documents.Signing

    Public Enum SignState
        None
        Pending
        Done
    End Enum

    Public Class SignatureRequest
        Public Property RequestId As Guid
        Public Property AttachmentId As Integer
        Public Property Pnr As String
        Public Property UserId As Integer
        Friend Shared ReadOnly Requests As New Dictionary(Of Guid, SignatureRequest)

        Public Shared Function FromRequestId(ByVal ds As TORTERIODataSource, ByVal requestId As Guid) As SignatureRequest
            SyncLock Requests
                Return If(Requests.ContainsKey(requestId), Requests(requestId), Nothing)
            End SyncLock
        End Function
    End Class

    Public Class FMSigning
        Public Shared Function CreateSignatureRequest(ByVal ds As TORTERIODataSource, ByVal attachmentId As Integer, ByVal pnr As String, ByVal userId As Integer) As Task(Of Guid)
            Dim req As New SignatureRequest With {.RequestId = Guid.NewGuid, .AttachmentId = attachmentId, .Pnr = pnr, .UserId = userId}
            SyncLock SignatureRequest.Requests
                SignatureRequest.Requests(req.RequestId) = req
            End SyncLock
            Return Task.FromResult(req.RequestId)
        End Function

        Public Shared Function QuerySignatureState(ByVal ds As TORTERIODataSource, ByVal req As SignatureRequest) As SignState
            If req Is Nothing Then Return SignState.None
            Dim n = ds.GetValue("select count(*) from t_doc_ext where autoid = @id", {ds.GetNewParameter("@id", req.AttachmentId)})
            Return If(CInt(n) > 0, SignState.Done, SignState.None)
        End Function
    End Class

End Namespace
