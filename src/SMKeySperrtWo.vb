''' <summary>
''' Lists the tuer_id values returned for a key number and an SAId supplied by the caller. The
''' constructor stores the data source and both IDs. The Load handler opens the connection, runs a
''' SQL query from the resources with both IDs substituted, and adds one tree node per result row.
''' Exit closes the hosting form, and Help opens a topic in a compiled help file.
''' </summary>
Public Class SMKeySperrtWo

    Private m_datasource As TORTERIO.XMLStructure.TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_AktuelleKNr As String
    Private m_AktuelleSAId As String


    ''' <summary>
    ''' The data source and both IDs must be supplied here because the Load handler reads them.
    ''' </summary>
    Public Sub New(ByVal Datasource As TORTERIO.XMLStructure.TORTERIODataSource, _
                    ByVal SelectedKNr As String, _
                    ByVal AktuelleSAId As String)
        InitializeComponent()

        m_datasource = Datasource
        m_AktuelleSAId = AktuelleSAId
        m_AktuelleKNr = SelectedKNr

        DirectCast(hlp, TORTERIO.BLL.TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(SmMain))

    End Sub

    Public Sub SMKeySperrtWo_Onload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            m_datasource.OpenConnection()
            Dim tblimp As New DataTable
            ' Placeholders are filled by plain text substitution, so each single quote is doubled
            ' to keep a value such as O'Neil inside one SQL literal as 'O''Neil'.
            tblimp = m_datasource.RunQuery(My.Resources.sqlSMKeySperrtRaum _
                                           .Replace("@schlnr", Replace(m_AktuelleKNr, "'", "''")) _
                                           .Replace("@anlid", Replace(m_AktuelleSAId, "'", "''")))
            'Ganzen Baum filllen
            For Each row As DataRow In tblimp.Rows
                ' Each row adds one top-level node, with no check for repeated values.
                TVTueren.Nodes.Add(row("tuer_id"))
            Next

            m_datasource.CloseConnection()

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Liste." + vbNewLine + ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Finally runs after both success and failure, so the connection is closed even when
            ' the query throws.
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Closes the whole form that hosts this control, so the control must sit on a form.
        Me.ParentForm.Close()
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        TORTERIO.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyEdit")
    End Sub

End Class 'SMKeySperrtWo
