Option Explicit On

Imports CommonUIControls.CommonUICntr

Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form

    Private m_SAId As String = ""
    Private m_SAName As String = ""
    Private m_ZylinderTrennzeichen As String = "___"

    ''' <summary>
    ''' AktuelleSAId must hold an integer, because Load parses it to look up the maker.
    ''' </summary>
    Public Sub New(ByVal Datasource As TORTERIO.XMLStructure.TORTERIODataSource, ByVal AktuelleSAId As String, ByVal SAName As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ds = Datasource
        m_SAId = AktuelleSAId
        m_SAName = SAName
    End Sub

    Private Sub onload_smimpexp(ByVal sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            ' Hersteller holen
            m_ds.OpenConnection()
            ' Long.Parse accepts only an integer, so a non-numeric or empty id throws before any
            ' query runs. The Catch then reports it and closes the form.
            Dim str As String = "select hersteller_id from t_schlm_anlage where id=" & Long.Parse(m_SAId).ToString()
            ' If no locking system matches the id, Item(0) throws and ends up in the same
            ' Catch.
            Dim dr As DataRow = m_ds.RunQuery(str).Rows.Item(0)
            ' A maker id of 0 means no maker is assigned. Close inside Load stops the dialog from
            ' being shown.
            If dr("hersteller_id") = 0 Then
                MsgBox("Der Schließanlage ist kein Hersteller zugewiesen!", MsgBoxStyle.Exclamation)
                Me.Close()
            Else
                m_HerstellerId = dr("hersteller_id")
            End If
            m_ds.CloseConnection()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Me.Close()
        Finally
            ' Finally closes the connection even when parsing or the query fails. On the normal
            ' path it runs after the explicit close above.
            If Not m_ds Is Nothing Then m_ds.CloseConnection()
        End Try
    End Sub

End Class
