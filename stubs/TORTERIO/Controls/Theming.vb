' Stand-in for the host's theming (TORTERIO.TORTERIO_Theming): the current theme's colours and the
' themed default cell styles that the plug-in's designers put on their grids.
Namespace TORTERIO.TORTERIO_Theming

    Public Class Theming
        Public Shared Property CurrentTheme As New Themes.DefaultTheme()
    End Class

End Namespace

Namespace TORTERIO.TORTERIO_Theming.Themes

    Public Class DefaultTheme
        Public Property AccentColor As Color = Color.FromArgb(31, 121, 255)
        Public Property TextColor As Color = Color.FromArgb(35, 31, 32)
    End Class

End Namespace

Namespace TORTERIO

    Public Class TORTERIO_AlternatingRowsDefaultCellStyleDG
        Inherits DataGridViewCellStyle
        Public Property Theme As TORTERIO_Theming.Themes.DefaultTheme
    End Class

    Public Class TORTERIO_ColumnHeadersDefaultCellStyleDG
        Inherits DataGridViewCellStyle
        Public Property Theme As TORTERIO_Theming.Themes.DefaultTheme
    End Class

    Public Class TORTERIO_RowHeadersDefaultCellStyleDG
        Inherits DataGridViewCellStyle
        Public Property Theme As TORTERIO_Theming.Themes.DefaultTheme
    End Class

End Namespace
