' Stand-in for Microsoft.Reporting.WinForms.LocalReport, ReportDataSource and ReportParameter. The report definition
' is the embedded .rdlc named by ReportEmbeddedResource; only its declared parameters (ReportParameter Name) and data
' sets (DataSet Name with Fields/Field Name and DataField) are read. The report is "rendered" as plain text.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized

Namespace Microsoft.Reporting.WinForms

    Public Class ReportParameter
        Public Sub New(name As String, value As String)
            Me.Name = name
            Values.Add(value)
        End Sub

        Public Property Name As String
        Public ReadOnly Property Values As New StringCollection
    End Class

    Public Class ReportDataSource
        Public Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub

        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class LocalReport
        Private m_Resource As String
        Private m_Definition As XDocument
        Private ReadOnly m_Values As New Dictionary(Of String, ReportParameter)

        Public ReadOnly Property DataSources As New Collection(Of ReportDataSource)
        Public Property EnableExternalImages As Boolean

        ''' <summary>Manifest resource name of the .rdlc; a new name drops the loaded definition and parameter values.</summary>
        Public Property ReportEmbeddedResource As String
            Get
                Return m_Resource
            End Get
            Set(value As String)
                m_Resource = value
                m_Definition = Nothing
                m_Values.Clear()
            End Set
        End Property

        Private Function Definition() As XDocument
            If m_Definition Is Nothing Then
                Dim asm = AppDomain.CurrentDomain.GetAssemblies().FirstOrDefault(
                    Function(a) Not a.IsDynamic AndAlso a.GetManifestResourceNames().Contains(m_Resource))
                If asm Is Nothing Then
                    Throw New InvalidOperationException("The report definition for report '" & m_Resource & "' has not been specified.")
                End If
                Using s = asm.GetManifestResourceStream(m_Resource)
                    m_Definition = XDocument.Load(s)
                End Using
            End If
            Return m_Definition
        End Function

        Private Function Declared(localName As String) As IEnumerable(Of XElement)
            Return Definition().Root.Descendants().Where(Function(x) x.Name.LocalName = localName)
        End Function

        Private Shared Function Child(x As XElement, localName As String) As String
            Return x.Elements().Where(Function(c) c.Name.LocalName = localName).Select(Function(c) c.Value).FirstOrDefault()
        End Function

        Public Sub SetParameters(parameters As IEnumerable(Of ReportParameter))
            Dim names = Declared("ReportParameter").Select(Function(x) x.Attribute("Name").Value).ToList()
            For Each p In parameters
                If Not names.Contains(p.Name) Then
                    Throw New ArgumentException("An attempt was made to set a report parameter '" & p.Name & "' that is not defined in this report.")
                End If
                m_Values(p.Name) = p
            Next
        End Sub

        ''' <summary>The report as text: its name, each declared parameter with its value, each declared data set's rows
        ''' (declared fields only). A data set without a data source of its name fails, as in the real renderer.</summary>
        Friend Function ToText() As String
            Dim sb As New Text.StringBuilder
            sb.AppendLine("Bericht: " & m_Resource)
            sb.AppendLine("Parameter:")
            For Each x In Declared("ReportParameter")
                Dim name = x.Attribute("Name").Value
                Dim value = If(m_Values.ContainsKey(name), Join(m_Values(name).Values.Cast(Of String).ToArray(), ", "), "")
                sb.AppendLine("  " & name & " = " & value)
            Next
            For Each ds In Declared("DataSet")
                Dim name = ds.Attribute("Name").Value
                Dim src = DataSources.FirstOrDefault(Function(d) d.Name = name)
                If src Is Nothing Then
                    Throw New InvalidOperationException("A data source instance has not been supplied for the data source '" & name & "'.")
                End If
                Dim fields = ds.Descendants().Where(Function(f) f.Name.LocalName = "Field").ToList()
                Dim rows = If(TypeOf src.Value Is DataTable, CType(src.Value, DataTable).DefaultView, CType(src.Value, IEnumerable))
                sb.AppendLine("Daten " & name & ":")
                For Each row In rows
                    sb.AppendLine("  " & Join(fields.Select(Function(f) f.Attribute("Name").Value & "=" & FieldValue(row, Child(f, "DataField"))).ToArray(), "; "))
                Next
            Next
            Return sb.ToString()
        End Function

        ''' <summary>The column's value; names match without regard to case, as the data reader of a local report does.
        ''' A field the data lacks is empty, as the renderer leaves it (with a warning).</summary>
        Private Shared Function FieldValue(row As Object, column As String) As String
            Try
                Dim p = ComponentModel.TypeDescriptor.GetProperties(row).Find(column, True)
                Return If(p Is Nothing, "", Convert.ToString(p.GetValue(row)))
            Catch
                Return "#Error"
            End Try
        End Function

        ''' <summary>The report's text as UTF-8 bytes, whatever the format; the out values stay as given.</summary>
        Public Function Render(format As String, deviceInfo As String, ByRef mimeType As String, ByRef encoding As String,
                               ByRef fileNameExtension As String, ByRef streams As String(), ByRef warnings As Object()) As Byte()
            Return Text.Encoding.UTF8.GetBytes(ToText())
        End Function
    End Class

End Namespace
