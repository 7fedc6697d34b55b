' Edits the sub-keys that belong to one key (m_SchluesselID) of one installation (m_SAID). On
' load, the form builds the grid columns, binds the sub-keys from DBLayer and proposes the next
' free sub-key number. New sub-keys are inserted straight into the database, either as a numbered
' range or as a single text value. Grid edits stay in m_dt until Speichern writes them. Deletes
' run immediately, but only if no personnel assignment still uses the sub-key. Adding or deleting
' reloads the table, which replaces m_dt.
Imports TORTERIO.XMLStructure

Public Class FUnterschluesselEdit
    Private m_ds As TORTERIODataSource
    Private m_SAID As Integer
    Private m_SchluesselID As String
    ''' <summary>
    ''' Bound to the grid and replaced on every LoadDaten call, so edits that have not been saved
    ''' are discarded whenever a sub-key is added or deleted.
    ''' </summary>
    Private m_dt As DataTable

    Public Sub New(ByVal ds As TORTERIODataSource, ByVal SAID As Integer, ByVal SchluesselID As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        m_ds = ds
        m_SAID = SAID
        m_SchluesselID = SchluesselID
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        dgUnterschluessel.AutoGenerateColumns = False
    End Sub

    Private Sub FSortierung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try


            ' The columns must exist before LoadDaten binds the table, because each column is
            ' matched to the data by its property name (for example autoid).
            LoadStruktur()
            LoadDaten()
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FUnterschluesselEdit), "Fehler beim Laden " & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadStruktur()
        Try
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgUnterschluessel, "colAutoID", "ID", "autoid", 10, 50, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' Uschluessel_NR is the field that Speichern reads back and that the delete check
            ' compares against assignments.
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgUnterschluessel, "colUnterSchluesselNR", "Unterschluesselnr.", "Uschluessel_NR", 100, 120, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' The click handler recognises deletions only by the column name colDelete.
            TORTERIO.BLL.FMCommon.AddDeleteColumnToDG(dgUnterschluessel)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FUnterschluesselEdit), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadDaten()
        Try
            ' Replaces the bound table rather than merging into it, so the row states that
            ' Speichern relies on start fresh after each load.
            m_dt = DBLayer.GetUnterschluesselZuSchluessel(m_ds, m_SAID, m_SchluesselID)
            dgUnterschluessel.DataSource = m_dt
            '' Calc next id.
            NumericUpDownNext.Value = DBLayer.GetNextUnterschluesselNR(m_ds, m_SAID, m_SchluesselID)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FUnterschluesselEdit), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub


    Private Sub dgUnterschluessel_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgUnterschluessel.CellContentClick
        Try


            ' Negative indices come from clicks on header cells, which have no bound row.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim dv = CType(dgUnterschluessel.Rows(e.RowIndex).DataBoundItem, DataRowView)

                If dgUnterschluessel.Columns(e.ColumnIndex).Name = "colDelete" Then
                    If MsgBox("Wollen Sie den Unterschlüssel wirklich löschen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Dim WhereCondition As String = ""
                        ' Despite its name, WhereCondition holds a complete query. It finds
                        ' personnel assignments of this installation, key and sub-key. Single
                        ' quotes in the text values are doubled so they stay inside the SQL
                        ' literals.
                        WhereCondition &= "select * from T_SCHLM_ZUWEISUNG_PERSONAL" & vbNewLine
                        WhereCondition &= "where ANLAGEN_ID = " & m_SAID & vbNewLine
                        WhereCondition &= "and SCHLUESSEL_NR = '" & Replace(m_SchluesselID, "'", "''") & "'" & vbNewLine
                        WhereCondition &= "and SCHLUESSEL_UNTERNR = '" & Replace(Convert.ToString(dv("USchluessel_NR")), "'", "''") & "'" & vbNewLine
                        Dim dtTest = m_ds.RunQuery(WhereCondition)
                        ' The sub-key is deleted only when no assignment row exists. Otherwise the
                        ' user is told that it is still issued.
                        If dtTest.Rows.Count = 0 Then
                            ' Deletes in the database by autoid, bypassing m_dt, and then reloads
                            ' so the grid and the proposed next number reflect the removal.
                            Dim sqlstr As String = "delete from T_SCHLM_SCHLUESSEL_unterschluessel where autoid = " & dv("Autoid")
                            m_ds.ExcecuteNonQuery(sqlstr)
                            LoadDaten()
                        Else
                            MsgBox("Das Löschen ist nicht möglich, da der Unterschlüssel noch ausgegeben ist.", MsgBoxStyle.Information)
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FUnterschluesselEdit), "Fehler" & ex.Message, ex)
        End Try

    End Sub
    Private Sub dgUnterschluessel_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgUnterschluessel.CellValueChanged
        ' Any cell change makes saving possible. Speichern disables the button again after a
        ' successful run.
        cmdSave.Enabled = True
    End Sub
    Private Sub Speichern()
        Try
            ' Writes rows by their state. Added rows become inserts, Modified rows become updates
            ' of the number keyed by autoid, and every other state is skipped.
            For Each Row As DataRow In m_dt.Rows
                Select Case Row.RowState
                    Case DataRowState.Added
                        ' An insert also records the installation, the key, the creating user and
                        ' the creation time. An update changes only the sub-key number.
                        Dim im As New TORTERIO.BLL.InsertUpateManager(m_ds, "T_SCHLM_Schluessel_Unterschluessel")
                        im.AddDataParameter("anlagen_id", m_SAID)
                        im.AddDataParameter("schluessel_nr", m_SchluesselID)
                        im.AddDataParameter("Uschluessel_nr", Row("Uschluessel_nr"))
                        im.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                        im.AddDataParameter("crdat", Now)
                        im.PerformInsert()
                    Case DataRowState.Modified
                        Dim im As New TORTERIO.BLL.InsertUpateManager(m_ds, "T_SCHLM_Schluessel_Unterschluessel")
                        im.AddDataParameter("Uschluessel_nr", Row("Uschluessel_nr"))
                        im.AddWhereParameter("autoid", Row("autoid"))
                        im.PerformUpdate()
                    Case Else
                End Select
            Next
            ' Marks every row as unchanged, so a second save does not insert or update the same
            ' rows again.
            m_dt.AcceptChanges()
            MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)
            cmdSave.Enabled = False
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FUnterschluesselEdit), "Fehler beim Speichern " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Speichern()
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Try
            If radAnzahl.Checked Then
                ' Text is converted implicitly to Integer. For example, a next value of 5 with
                ' NUpd at 3 tries 5, 6 and 7. Each number that already exists shows a message and
                ' is skipped, while the others are still inserted.
                For iZahl As Integer = NumericUpDownNext.Text To NumericUpDownNext.Text + NUpd.Value - 1
                    If DBLayer.AbfrageUnterSchluesselVorhanden(m_ds, m_SAID, m_SchluesselID, iZahl).Rows.Count = 0 Then
                        Dim im As New TORTERIO.BLL.InsertUpateManager(m_ds, "T_SCHLM_Schluessel_Unterschluessel")
                        im.AddDataParameter("anlagen_id", m_SAID)
                        im.AddDataParameter("schluessel_nr", m_SchluesselID)
                        im.AddDataParameter("Uschluessel_nr", iZahl)
                        im.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                        im.AddDataParameter("crdat", Now)
                        im.PerformInsert()
                    Else
                        MsgBox("Unterschluessel ist bereits vorhanden." & vbNewLine & "Unterschlüsselnr.=" & iZahl)
                    End If
                Next
            ElseIf radText.Checked Then
                ' Text mode adds exactly one sub-key, using the entered text after the same
                ' duplicate check.
                If DBLayer.AbfrageUnterSchluesselVorhanden(m_ds, m_SAID, m_SchluesselID, tbUSchluessel.Text.ToString).Rows.Count = 0 Then
                    Dim im As New TORTERIO.BLL.InsertUpateManager(m_ds, "T_SCHLM_Schluessel_Unterschluessel")
                    im.AddDataParameter("anlagen_id", m_SAID)
                    im.AddDataParameter("schluessel_nr", m_SchluesselID)
                    im.AddDataParameter("Uschluessel_nr", tbUSchluessel.Text)
                    im.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                    im.AddDataParameter("crdat", Now)
                    im.PerformInsert()
                Else
                    MsgBox("Unterschluessel ist bereits vorhanden." & vbNewLine & "Unterschlüsselnr.=" & tbUSchluessel.Text.ToString)
                End If
            End If
            ' Reloading shows the new rows and recalculates the proposed next number.
            LoadDaten()
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FUnterschluesselEdit), "Fehler beim Hinzufügen es Unterschlüssel" & vbNewLine & ex.Message, ex)
        End Try
    End Sub
End Class
