' On load, sets up the embedded local report and passes it the key number and the locking-system
' name given to the constructor. It also passes the path of a logo file found in the Logos folder
' under the reports path. If no logo exists there, it saves the built-in logo resource there and
' tells the user. It then applies all the parameters and renders the report.
Imports TORTERIO.PlugInLib
Imports System.IO
Public Class ReportKeyGefunden
    Private m_schluessel_nr As String
    Private m_aktuelleSAName As String
    Public Sub New(ByVal schluessel_nr As String, ByVal SAName As String)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_schluessel_nr = schluessel_nr
        m_aktuelleSAName = SAName
    End Sub

    Private Sub keyGefunden_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ReportViewer1.LocalReport.EnableExternalImages = True
        ReportViewer1.LocalReport.ReportEmbeddedResource = "GarlaRen.ReportKeyGefunden.rdlc"

        Dim params As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        Dim schluessel_nr As New Microsoft.Reporting.WinForms.ReportParameter("schluessel_nr", m_schluessel_nr)
        params.Add(schluessel_nr)
        Dim schliessanlage As New Microsoft.Reporting.WinForms.ReportParameter("schliessanlage", m_aktuelleSAName)
        params.Add(schliessanlage)

        '' Logo übergeben 
        Dim PathPic As String = Path.Combine(PlugInManager.ReportsPath, "Logos")
        ' Any extension matches the pattern, and only the first path GetFiles returns is used.
        Dim Dateipfad() As String = Directory.GetFiles(PathPic, "LogoSMKopf.*")
        If Dateipfad.Length > 0 Then
            Dim LogoSMKopf As New Microsoft.Reporting.WinForms.ReportParameter("LogoSMKopf", "file://" & Dateipfad(0))
            params.Add(LogoSMKopf)
        Else
            ' Saving the default logo here means later loads find it in the search above and skip
            ' this branch and its message.
            My.Resources.LogoSMKopf.Save(PathPic & "\LogoSMKopf.png")
            MsgBox("Es wurde kein Logo gefunden." & vbCr & _
                   "Das Standartlogo wurde als ""LogoSMKopf.png"" erstellt.", MsgBoxStyle.Information)
            Dim LogoSMKopf As New Microsoft.Reporting.WinForms.ReportParameter("LogoSMKopf", "file://" & PathPic & "\LogoSMKopf.png")
            params.Add(LogoSMKopf)
        End If

        ' The parameters are set before RefreshReport so the render uses these values.
        Me.ReportViewer1.LocalReport.SetParameters(params)
        Me.ReportViewer1.RefreshReport()
    End Sub
End Class
