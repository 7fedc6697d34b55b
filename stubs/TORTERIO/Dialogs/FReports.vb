' Stand-in for the host's report engine window TORTERIO.BLL.DRARALIO.FReports. The report definitions are the host's
' and are not rebuilt: the window names the report group, the chosen report, its SQL and report parameters, and
' RunReport notes the run. Its buttons raise the arrange / minimize / restore events the callers handle.
Namespace TORTERIO.BLL.DRARALIO

    Public Enum ReportWindowStyle
        NormalWindow
        Buttons
        ShowOnlyChecked
        ParameterizeReports
        All
    End Enum

    Public Enum EnumReportAusgabe
        rptDefault
        directAusgabe
        Browser
        Immer
        PDF
    End Enum

    Public Class UpdateReportDataSetEventArgs
        Inherits EventArgs
        Public Property ReportName As String
        Public Property Data As DataTable
        Public Property UpdatedData As DataTable
    End Class

    Public Class FReports
        Inherits Form

        <Flags>
        Public Enum FilterScope
            None = 0
            User = 1
            Raumbuch = 2
            [Global] = 4
            Schliessanlage = 8
        End Enum

        Public Event ArrangeReportWindows As EventHandler
        Public Event MinimizeReportWindows As EventHandler
        Public Event RestoreReportWindows As EventHandler
        Public Event UpdateReportDataSetEvent(ByVal sender As Object, ByVal e As UpdateReportDataSetEventArgs)

        Public ReadOnly Property ID As Guid = Guid.NewGuid
        Public Property Filter As FilterScope
        Public Property SelectedReport As String = ""
        Public Property SelectReportEnabled As Boolean = True
        Public ReadOnly SQLParameters As New Dictionary(Of String, Object)
        ''' <summary>Microsoft.Reporting.WinForms.ReportParameter items (Name, Values).</summary>
        Public ReadOnly ReportParameters As New List(Of Object)
        Public ReadOnly tbInfo As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}
        Private ReadOnly m_Info As String
        Private m_Runs As String = ""

        Public Sub New(ByVal reportsPath As String, ByVal group As String, ByVal roles As String(), ByVal connection As IDbConnection, ByVal buchung As String, ByVal userName As String,
                       ByVal style As ReportWindowStyle, ByVal ausgabe As EnumReportAusgabe)
            Text = "Berichte " & group
            Size = New Size(600, 400)
            m_Info = "Berichtsgruppe: " & group & vbCrLf & "Berichtspfad: " & reportsPath & vbCrLf & "Benutzer: " & userName & vbCrLf & "Ausgabe: " & ausgabe.ToString & vbCrLf
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 35}
            AddButton(buttons, "Ausführen", AddressOf RunReport)
            AddButton(buttons, "Nebeneinander", Sub() RaiseEvent ArrangeReportWindows(Me, EventArgs.Empty))
            AddButton(buttons, "Alle minimieren", Sub() RaiseEvent MinimizeReportWindows(Me, EventArgs.Empty))
            AddButton(buttons, "Wiederherstellen", Sub() RaiseEvent RestoreReportWindows(Me, EventArgs.Empty))
            Controls.AddRange({tbInfo, buttons})
        End Sub

        Private Shared Sub AddButton(ByVal panel As Control, ByVal text As String, ByVal click As Action)
            Dim b As New Button With {.Text = text, .AutoSize = True}
            AddHandler b.Click, Sub() click()
            panel.Controls.Add(b)
        End Sub

        ''' <summary>Runs the chosen report: the host's definition is not here, so the run is noted with its parameters.</summary>
        Public Sub RunReport()
            m_Runs &= "Bericht ausgeführt: " & If(SelectedReport = "", "(alle der Gruppe)", SelectedReport) & vbCrLf
            ShowInfo()
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            ShowInfo()
            MyBase.OnShown(e)
        End Sub

        Private Sub ShowInfo()
            Dim s As String = m_Info & "Filter: " & Filter.ToString & vbCrLf & "Bericht: " & SelectedReport & vbCrLf & "SQL-Parameter:" & vbCrLf
            For Each p In SQLParameters
                s &= "  " & p.Key & " = " & Convert.ToString(p.Value) & vbCrLf
            Next
            s &= "Berichtsparameter:" & vbCrLf
            For Each p In ReportParameters
                s &= "  " & p.Name & " = " & Join(CType(p.Values, IEnumerable).Cast(Of Object).Select(Function(v) Convert.ToString(v)).ToArray, ", ") & vbCrLf
            Next
            tbInfo.Text = s & m_Runs
        End Sub
    End Class

End Namespace
