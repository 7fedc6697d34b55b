' Edits the lookup entries of one type in table t_schlm_lookup through a grid. Loading fills a
' DataTable, binds it to the grid and hooks its row events, so any edit or delete enables Save and
' marks the exit button's DialogResult as OK. New entries are inserted at once after a duplicate
' check, and then the list is reloaded. Grid edits and deletions stay in the DataTable until Save
' walks the row states and issues UPDATE or DELETE statements keyed on the type and on the short
' value captured at load time.
Imports System.Data.Common
Imports TORTERIO.XMLStructure

Public Class LookupBearbeiten
#Region "Declarations"
    Dim m_datasource As TORTERIODataSource
    Dim m_SecPolicy As DRARALIOSecurityPolicy
    Dim m_WiType As String
    ''' <summary>
    ''' Holds the table currently bound to the grid. Each load replaces it, and Save reads row
    ''' states from it.
    ''' </summary>
    Dim m_LookupDatatable As Data.DataTable

#End Region

#Region "Konstruktor"
    Public Sub New(ByVal Datasource As TORTERIODataSource, ByVal wiType As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        m_datasource = Datasource
        m_WiType = wiType
        ' The grid shows only its designer-defined columns, so the helper column short_alt is not
        ' added automatically.
        dgLookup.AutoGenerateColumns = False
    End Sub
#End Region

#Region "Form Events"
    Private Sub SMZylinder_Load(sender As Object, e As EventArgs) Handles Me.Load
        load_lookup()
    End Sub

    Private Sub Enabledbutton(sender As Object, e As EventArgs) Handles dgLookup.CellEndEdit
        cmdSave.Enabled = True
    End Sub

    Sub load_lookup()
        Try
            m_datasource.OpenConnection()
            Dim dtlookup As Data.DataTable
            Using selectCmd As DbCommand = CType(m_datasource.Connection.CreateCommand(), DbCommand)
                ' short_alt copies short at load time, so the stored key is still known after the
                ' user edits short in the grid; Save uses it in its WHERE clauses.
                selectCmd.CommandText = "select type,short,long,short as short_alt from t_schlm_lookup where type=@type"
                AddParameter(selectCmd, "@type", m_WiType)
                dtlookup = FillTable(selectCmd)
            End Using
            m_LookupDatatable = dtlookup
            dgLookup.DataSource = dtlookup
            ' The handlers are attached after Fill, so loading itself does not enable Save. Each
            ' reload attaches them to the new table.
            AddHandler dtlookup.RowChanged, AddressOf DataChanged
            AddHandler dtlookup.RowDeleted, AddressOf DataChanged
            m_datasource.CloseConnection()
        Catch ex As Exception
            MsgBox("Beim Laden der Liste ist ein Fehler aufgetreten", vbCritical)
        Finally
            If m_datasource IsNot Nothing Then m_datasource.CloseConnection()
        End Try
    End Sub

    Private Shared Sub AddParameter(ByVal cmd As IDbCommand, ByVal name As String, ByVal value As String)
        Dim p As IDbDataParameter = cmd.CreateParameter()
        p.ParameterName = name
        ' A Nothing value is sent as an empty string, so no parameter is ever left without a
        ' value.
        p.Value = If(value, "")
        cmd.Parameters.Add(p)
    End Sub

    Private Function FillTable(ByVal cmd As DbCommand) As Data.DataTable
        ' The adapter comes from the factory of the connection's own provider, so FillTable works
        ' with whichever provider the data source uses.
        Dim adapter As DbDataAdapter = DbProviderFactories.GetFactory(CType(m_datasource.Connection, DbConnection)).CreateDataAdapter()
        adapter.SelectCommand = cmd
        Dim dt As New Data.DataTable
        adapter.Fill(dt)
        Return dt
    End Function

    Private Sub DataChanged(sender As Object, e As Data.DataRowChangeEventArgs)
        cmdSave.Enabled = True
        ' An OK result tells the caller that the data has changed.
        cmdExit.DialogResult = DialogResult.OK
    End Sub

    Private Sub dgLookup_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgLookup.CellContentClick
        ' Clicks on a header report index -1 and are ignored.
        If Not ((e.RowIndex >= 0) AndAlso (e.ColumnIndex >= 0)) Then Exit Sub
        Dim Line As DataGridViewRow = dgLookup.Rows(e.RowIndex)
        If dgLookup.Columns(e.ColumnIndex).Name = colDelLookup.Name Then
            If MsgBox("Wollen Sie den Lookupwert wirklich löschen?", vbYesNo + vbQuestion) = MsgBoxResult.Yes Then
                Try
                    ' Removing a bound row only marks its DataRow as Deleted and raises
                    ' RowDeleted. The database row is removed later, by Save.
                    dgLookup.Rows.Remove(Line)
                Catch ex As Exception
                    MsgBox("Fehler beim Löschen des Lookupwertes", vbCritical)
                Finally
                    If m_datasource IsNot Nothing Then m_datasource.CloseConnection()
                End Try
            End If
        End If
    End Sub

    Private Sub cmdAddLookup_Click(sender As Object, e As EventArgs) Handles cmdAddLookup.Click
        Dim cmd As DbCommand
        Dim SQLCmd As String

        Try
            If tbLookupLong.Text <> "" And tbLookupShort.Text <> "" Then
                m_datasource.OpenConnection()
                Dim cnt As Object
                Using countCmd As DbCommand = CType(m_datasource.Connection.CreateCommand(), DbCommand)
                    countCmd.CommandText = "select count(short) as cnt from t_schlm_lookup where short=@short and long=@long and type=@type"
                    AddParameter(countCmd, "@short", tbLookupShort.Text)
                    AddParameter(countCmd, "@long", tbLookupLong.Text)
                    AddParameter(countCmd, "@type", m_WiType)
                    cnt = countCmd.ExecuteScalar()
                End Using
                ' Zero means no row with the same type, short and long exists. An entry with the
                ' same short but a different long is still inserted.
                If Convert.ToInt32(cnt) = 0 Then
                    Dim tr As DbTransaction = m_datasource.Connection.BeginTransaction()
                    cmd = m_datasource.Connection.CreateCommand()
                    SQLCmd = "insert into t_schlm_lookup(type,short,long) values(@type,@short,@long)"
                    cmd.CommandText = SQLCmd
                    AddParameter(cmd, "@type", m_WiType)
                    AddParameter(cmd, "@short", tbLookupShort.Text)
                    AddParameter(cmd, "@long", tbLookupLong.Text)
                    cmd.Transaction = tr
                    cmd.ExecuteNonQuery()
                    tr.Commit()
                    cmd.Dispose()
                    cmd = Nothing

                    ' The connection is closed first because load_lookup opens it again.
                    m_datasource.CloseConnection()

                    MsgBox("Speicherung erfolgreich", vbInformation)
                    ' Reloading replaces the bound table, so grid edits and deletions not yet
                    ' saved are dropped.
                    load_lookup()

                    tbLookupLong.Text = ""
                    tbLookupShort.Text = ""
                    cmdExit.DialogResult = DialogResult.OK
                Else
                    MsgBox("Eintrag schon vorhanden", vbExclamation)
                End If
            End If
        Catch ex As Exception
            MsgBox("Beim Speichern ist ein Fehler aufgetreten", vbCritical)
        Finally
            If m_datasource IsNot Nothing Then m_datasource.CloseConnection()
        End Try
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' An enabled Save button is the only marker of unsaved changes.
        If cmdSave.Enabled Then
            If MsgBox("Wollen Sie die Änderungen wirklich verwerfen?", vbYesNo + vbQuestion, "") = vbYes Then
                Me.ParentForm.Close()
            End If
        Else
            Me.ParentForm.Close()
        End If
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            ' An edit in a row that was never left is still pending in its DataRow.
            dgLookup.BindingContext(dgLookup.DataSource).EndCurrentEdit()
            m_datasource.OpenConnection()
            Dim SQLCmd As String
            SQLCmd = "update t_schlm_lookup set short=@short, long=@long where short=@s_alt and type=@type"
            Dim cmd As IDbCommand = m_datasource.Connection.CreateCommand()
            ' Rows still contains rows in the Deleted state. Their current values cannot be read,
            ' so the delete branch reads the Original version.
            For Each row As DataRow In m_LookupDatatable.Rows
                Select Case row.RowState
                    Case DataRowState.Deleted
                        Dim cmdtext As String
                        cmdtext = "delete from t_schlm_lookup where short=@s_alt and type=@type"
                        cmd.CommandText = cmdtext
                        ' One command is reused for every row, so parameters from the previous row
                        ' must be cleared.
                        cmd.Parameters.Clear()
                        AddParameter(cmd, "@s_alt", row.Item("short_alt", DataRowVersion.Original).ToString)
                        AddParameter(cmd, "@type", m_WiType)
                        cmd.ExecuteNonQuery()
                    Case DataRowState.Modified
                        Dim CmdText = SQLCmd
                        cmd.CommandText = CmdText
                        cmd.Parameters.Clear()
                        AddParameter(cmd, "@short", row.Item("short").ToString)
                        AddParameter(cmd, "@long", row.Item("long").ToString)
                        ' The WHERE clause matches the short value as loaded, not the edited one.
                        ' For example, renaming short "A" to "B" updates the row where short =
                        ' 'A'.
                        AddParameter(cmd, "@s_alt", row.Item("short_alt").ToString)
                        AddParameter(cmd, "@type", m_WiType)
                        cmd.ExecuteNonQuery()
                End Select
            Next
            cmd.Dispose()
            m_datasource.CloseConnection()
            ' AcceptChanges drops the Deleted rows and raises RowChanged, which re-enables Save
            ' through DataChanged. Save must therefore be disabled after this line.
            m_LookupDatatable.AcceptChanges()
            cmdSave.Enabled = False
        Catch ex As Exception
            ' AcceptChanges is skipped on failure, so the rows keep their pending states and Save
            ' stays enabled.
            m_datasource.CloseConnection()
            MsgBox("Fehler beim Speichern der Änderungen!", vbCritical, "Fehler ...")
        End Try
    End Sub
#End Region

End Class
