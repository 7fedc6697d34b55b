' Shows the records from GetSchliessanlagen in a grid with four fixed text columns: plant, key
' number, key name and assigned person. The constructor stores the data source and security
' policy, builds the columns, then binds the data. The close button only closes the form.
Imports Secure
Imports TORTERIO.XMLStructure

Public Class FSchliessanlageSuche
    Private m_datasource As TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy


    Public Sub New(ByVal ds As TORTERIODataSource, ByVal SecPol As DRARALIOSecurityPolicy)
        Me.InitializeComponent()
        Me.m_datasource = ds
        Me.m_SecPolicy = SecPol
        ' The columns are built before the data is bound, because automatic column generation is
        ' turned off.
        Me.loadStructure()
        Me.loadDaten()
        Me.Icon = My.Resources.alsavex_24
    End Sub

    Private Sub loadStructure()
        ' With this off, only the four columns added below appear, and any other fields in the
        ' table stay hidden.
        dgAlleSchliessanlagen.AutoGenerateColumns = False

        TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAlleSchliessanlagen, "colNAME", "Anlage", "NAME", 100, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAlleSchliessanlagen, "colSCHLUESSELNR", "Schlüssel Nr.", "SCHLUESSEL_NR", 100, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAlleSchliessanlagen, "colSCHLNAME", "Schlüssel Name", "SCHL_NAME", 100, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        ' This column fills the remaining width, so it takes up any change when the form is
        ' resized.
        TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAlleSchliessanlagen, "colzugewiesenePerson", "Zugewiesene Person", "zugewiesenePerson", 100, 300, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
    End Sub

    Private Sub loadDaten()
        Dim dtSchliessanlagen As DataTable = DBLayer.GetSchliessanlagen(m_datasource)
        ' An empty result is never bound, so the grid keeps no data source and shows only the
        ' headers.
        If dtSchliessanlagen.Rows.Count > 0 Then
            dgAlleSchliessanlagen.DataSource = dtSchliessanlagen
        End If
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
