' Stand-in for Microsoft.Reporting.WinForms.ReportViewer (the report viewer control). It does not lay out the report:
' RefreshReport shows the local report's text (name, parameters, data rows) in a read-only text box, or the error
' the report raised, as the real viewer shows processing errors in its area.
Namespace Microsoft.Reporting.WinForms

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly m_Text As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
            .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9)}

        Public Sub New()
            Controls.Add(m_Text)
            LocalReport = New LocalReport
        End Sub

        Public ReadOnly Property LocalReport As LocalReport

        Public Sub RefreshReport()
            Try
                m_Text.Text = LocalReport.ToText()
            Catch ex As Exception
                m_Text.Text = ex.Message
            End Try
        End Sub

        ''' <summary>Back to an empty viewer with a new local report.</summary>
        Public Sub Reset()
            _LocalReport = New LocalReport
            m_Text.Text = ""
        End Sub
    End Class

End Namespace
