' The start program: does the facility-management host's part, which is not available here. It sets the de-DE
' culture, reads the settings (database, user, the host's customer layout and signing), creates the host's project
' with its data source and the plug-in manager, puts a new SmMain on a form beside the plan list (the CAD stand-in)
' and runs.
Imports System.Configuration
Imports System.Globalization
Imports System.Threading
Imports DRARALIOSecure
Imports TORTERIO.XMLStructure

Public Module Program
    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Host.Init(Host.ConnectionStringFromSettings())
        Application.Run(New HostForm)
    End Sub
End Module

Public Class Host
    ''' <summary>Name under which the host's project holds the data source (the plug-in's My.Settings.DataSource).</summary>
    Public Shared Property DataSourceName As String = "Default"

    Public Shared Function Setting(ByVal name As String, ByVal defaultValue As String) As String
        Dim v = Environment.GetEnvironmentVariable("GARLAREN_" & name.ToUpper)
        If String.IsNullOrEmpty(v) Then v = ConfigurationManager.AppSettings(name)
        Return If(String.IsNullOrEmpty(v), defaultValue, v)
    End Function

    Public Shared Function ConnectionStringFromSettings() As String
        Return "Host=127.0.0.1;Port=" & Setting("Db_Port", "54329") & ";Database=" & Setting("Db_Name", "garlaren") & ";Username=postgres"
    End Function

    ''' <summary>Culture, user, the host's settings the confirmations read, project with data source, the reports path's
    ''' Logos folder; the plug-in manager is the host's single instance.</summary>
    Public Shared Sub Init(ByVal connectionString As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE")
        DRARALIOSecurityProvider.CurrentUser = New SecurityUser With {.ID = CInt(Setting("User_Id", "1")), .Name = Setting("User_Name", "admin"), .PNR = Setting("User_Pnr", "")}
        DRARALIOSecurityProvider.DefaultPolicy = New Secure.Interface.DRARALIOSecurityPolicy(CInt(Setting("User_Level", "100")), CBool(Setting("User_Read", "True")), CBool(Setting("User_Write", "True")))
        TORTERIO.PropertyService.Set("RKVView.Costumer", Setting("RKVView.Costumer", ""))
        TORTERIO.PropertyService.Set("RKVView.Documents.Signing.EnableSigning", CBool(Setting("RKVView.Documents.Signing.EnableSigning", "False")))
        XMLProject.ActiveProject = New XMLProject
        ' The host's app data folder holds templates\Schliessplan_Template.xltx, which lies beside the program.
        TORTERIO.PlugInLib.PlugInManager.AppDataPath = IO.Path.GetDirectoryName(GetType(Host).Assembly.Location)
        XMLProject.ActiveProject.AddDataSource(New TORTERIODataSource(DataSourceName, connectionString))
        IO.Directory.CreateDirectory(IO.Path.Combine(TORTERIO.PlugInLib.PlugInManager.ReportsPath, "Logos"))
    End Sub
End Class
