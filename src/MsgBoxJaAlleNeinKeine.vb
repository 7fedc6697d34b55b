' Shows a caller-supplied message and five choices; each button sets its own DialogResult value,
' so after ShowDialog the caller can tell which choice was made. Setting DialogResult closes a
' modally shown form, so no handler calls Close.
Imports TORTERIO.XMLStructure
Public Class MsgBoxJaAlleNeinKeine
    Inherits System.Windows.Forms.Form
    Private m_datasource As TORTERIODataSource

    Public Sub New(ByVal Datasource As TORTERIODataSource, ByVal ausgabetext As String)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_datasource = Datasource
        lbausgabetext.Text = ausgabetext
    End Sub

    Private Sub ja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJa.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub cmdAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAlle.Click
        ' "Alle" returns OK rather than Yes so the caller can tell it apart from the single "Ja".
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdNein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNein.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
    End Sub

    Private Sub cmdKeine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeine.Click
        ' "Keine" maps to Ignore and the exit button to Abort, keeping all five results distinct.
        Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
    End Sub
End Class
