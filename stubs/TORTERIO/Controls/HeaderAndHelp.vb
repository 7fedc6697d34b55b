' Stand-in for the host's plug-in header (TORTERIO.RKVView.CommonUIControls.ucHeader: a title with help and
' report buttons) and its help provider (TORTERIO.BLL.TORTERIOHelpProvider: the WinForms HelpProvider; without
' a help file it opens nothing).
Namespace TORTERIO.RKVView.CommonUIControls

    Public Class ucHeader
        Inherits UserControl

        Private ReadOnly lbTitle As New Label With {.Name = "lbTitle", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font("Arial", 14.0!, FontStyle.Bold)}
        Private ReadOnly cmdReport As New Button With {.Name = "cmdReport", .Text = "Berichte", .Dock = DockStyle.Right, .Width = 90}
        Private ReadOnly cmdHelp As New Button With {.Name = "cmdHelp", .Text = "Hilfe", .Dock = DockStyle.Right, .Width = 90}

        Public Event HelpClicked As EventHandler
        Public Event ReportClicked As EventHandler

        Public Sub New()
            Controls.Add(lbTitle)
            Controls.Add(cmdReport)
            Controls.Add(cmdHelp)
            AddHandler cmdHelp.Click, Sub(s, e) RaiseEvent HelpClicked(Me, e)
            AddHandler cmdReport.Click, Sub(s, e) RaiseEvent ReportClicked(Me, e)
        End Sub

        Public Property Title As String
            Get
                Return lbTitle.Text
            End Get
            Set(value As String)
                lbTitle.Text = value
            End Set
        End Property

        Public Property EnableReports As Boolean
            Get
                Return cmdReport.Enabled
            End Get
            Set(value As Boolean)
                cmdReport.Enabled = value
            End Set
        End Property
    End Class

End Namespace

Namespace TORTERIO.BLL

    Public Class TORTERIOHelpProvider
        Inherits HelpProvider
        ''' <summary>The host sets the help file of the plug-in's assembly; its help files are not available here.</summary>
        Public Sub InitializeHelpNamespaceFromType(ByVal t As Type)
            HelpNamespace = Nothing
        End Sub
    End Class

End Namespace
