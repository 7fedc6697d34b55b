Imports System.Diagnostics
Imports System.IO
Imports TORTERIO.XMLStructure

''' <summary>A fresh database from the schema files (stubs/db/db.sh, started by .ci/run) and the start program's host.</summary>
Public Class DbFixture
    Public Shared ReadOnly Property Repo As String = FindRepo()
    Public Shared ReadOnly Property Ds As TORTERIODataSource

    ''' <summary>The test database (GARLAREN_TEST_DB, default garlaren_test), made anew for each run.</summary>
    Public Shared ReadOnly Property DbName As String = If(Environment.GetEnvironmentVariable("GARLAREN_TEST_DB"), "garlaren_test")

    Shared Sub New()
        Dim p = Process.Start(New ProcessStartInfo("bash", """" & Path.Combine(Repo, "stubs", "db", "db.sh") & """ create " & DbName) With {.UseShellExecute = False})
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New InvalidOperationException("db.sh create failed")
        Environment.SetEnvironmentVariable("GARLAREN_DB_NAME", DbName)
        Start.Host.Init(Start.Host.ConnectionStringFromSettings())
        _Ds = XMLProject.ActiveProject.GetDataSource(Start.Host.DataSourceName)
    End Sub

    Private Shared Function FindRepo() As String
        Dim d = New DirectoryInfo(Path.GetDirectoryName(GetType(DbFixture).Assembly.Location))
        While d IsNot Nothing AndAlso Not File.Exists(Path.Combine(d.FullName, "GarlaRen.slnx"))
            d = d.Parent
        End While
        Return d.FullName
    End Function

    ''' <summary>Empties the plug-in's and the host's tables that tests fill, keeping the rows the schema ships; sets the de-DE culture.</summary>
    Public Shared Sub Clear()
        ' The runner may start a test on another thread or culture than the fixture's: each test gets de-DE.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Threading.Thread.CurrentThread.CurrentUICulture = Threading.Thread.CurrentThread.CurrentCulture
        TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc = New TORTERIO.XMLStructure.XMLDocument.XMLDoc
        For Each t In Ds.RunQuery("select table_schema || '.' || table_name from information_schema.tables where table_type = 'BASE TABLE' and table_schema in ('public', 'rkv')").Rows
            Ds.ExcecuteNonQuery("truncate table " & t(0).ToString & " restart identity cascade")
        Next
        For Each line In File.ReadAllLines(Path.Combine(Repo, "src", "Database", "schlm.sql")).Where(Function(l) l.StartsWith("insert into"))
            Ds.ExcecuteNonQuery(line)
        Next
    End Sub

    Public Shared Sub Exec(ByVal sql As String, ParamArray values As Object())
        Ds.ExcecuteNonQuery(sql, values.Select(Function(v, i) Ds.GetNewParameter("@p" & i, v)).ToArray)
    End Sub

    Public Shared Function Value(ByVal sql As String, ParamArray values As Object()) As Object
        Return Ds.GetValue(sql, values.Select(Function(v, i) Ds.GetNewParameter("@p" & i, v)).ToArray)
    End Function
End Class

<CollectionDefinition("ui")>
Public Class UiCollection
End Class
