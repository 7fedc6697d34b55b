' Shows a pick list of doors and windows whose key begins with the given property id, and reports
' which one the user picked. The constructor stores the data source and id, then LoadDaten runs
' one union query into m_dt and binds it to the grid. FillList shows all rows or a DataView
' filtered by the search text, and the search box events and OnTimer call it again. Clicking a
' cell in the colRKVID column copies that id into pTuerID and raises SetTuerID so the owner can
' read it.
Imports System.Data
Imports TORTERIO.RKVView

Public Class SMZylinderTuerliste
    Public Event SetTuerID(ByVal sender As Object, ByVal e As System.EventArgs)

    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource


    ''' <summary>
    ''' Holds the id of the last clicked row; it is set before SetTuerID is raised.
    ''' </summary>
    Public pTuerID As String = ""
    Private m_liegid As String = ""

    Private m_dt As DataTable
    ''' <summary>
    ''' Set on each key press and cleared by OnTimer once it has acted, so one burst of typing leads
    ''' to one refilter.
    ''' </summary>
    Private m_lastKeytime As DateTime?

    Public Sub New(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource, ByVal liegid As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ds = ds
        m_liegid = liegid
        ' Needs m_ds and m_liegid, so it must run after both are assigned.
        LoadDaten()

    End Sub

    Private Sub LoadDaten()
        Try

            ' Only the grid columns defined in the designer are shown; result columns without a
            ' matching column stay hidden.
            dgTuerliste.AutoGenerateColumns = False

            Dim qrr As String = ""
            qrr &= vbNewLine
            qrr &= "select QRR_TUER.rkv_id,qrr_raum.tuersnr," & vbNewLine
            qrr &= "'T' as FensterTuer,fmsProject.Name as geschoss,ZU_RAUM_INNEN AS INNEN" & vbNewLine
            qrr &= " from qrr_tuer" & vbNewLine
            qrr &= " left join qrr_raum on qrr_raum.rkv_id =  ZU_RAUM_INNEN" & vbNewLine
            ' Looks up the fmsProject name using the first 14 characters of the key, since a start
            ' of 0 counts the position before the first character.
            qrr &= "left join fmsProject on fmsProject.RKV_KEY = SUBSTRING(QRR_TUER.RKV_ID,0,15)    " & vbNewLine
            ' Prefix match with the same offset: for the id "AB12" this compares
            ' SUBSTRING(id,0,5), the first 4 characters. Doubling quotes keeps an apostrophe
            ' inside the SQL literal.
            qrr &= " where substring(qrr_tuer.rkv_id,0," & m_liegid.Length + 1 & ")='" & m_liegid.Replace("'", "''") & "' " & vbNewLine
            qrr &= "union all select qrr_fenster.rkv_id,qrr_raum.tuersnr," & vbNewLine
            qrr &= "'F' as FensterTuer,fmsProject.Name as geschoss,ZU_RAUM_INNEN AS INNEN" & vbNewLine
            qrr &= " from qrr_fenster" & vbNewLine
            qrr &= " left join qrr_raum on qrr_raum.rkv_id =  ZU_RAUM_INNEN" & vbNewLine
            qrr &= "left join fmsProject on fmsProject.RKV_KEY = SUBSTRING(qrr_fenster.RKV_ID,0,15)  " & vbNewLine
            qrr &= " where substring(qrr_fenster.rkv_id,0," & m_liegid.Length + 1 & ")='" & m_liegid.Replace("'", "''") & "' " & vbNewLine
            ' ORDER BY applies to the whole union, so doors and windows are mixed and sorted by
            ' key.
            qrr &= "order by QRR_TUER.rkv_id" & vbNewLine

            ' If the query throws, the error is logged and m_dt stays Nothing.
            m_dt = m_ds.RunQuery(qrr)
            dgTuerliste.DataSource = m_dt

            FillList()

        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(SMZylinderTuerliste), "Fehler beim Laden der Daten.", ex)
        End Try
    End Sub

    Private Sub FillList(Optional ByVal Filter As String = "")
        Try
            Dim strFilter As String

            ' Empty text and the placeholder text both show every row.
            If Filter <> String.Empty AndAlso Filter <> "Suchtext hier eingeben..." Then
                strFilter = ""
                If Not m_dt Is Nothing Then
                    For Each col As DataColumn In m_dt.Columns
                        ' String columns get a Like match on any substring. Other non-date columns
                        ' are compared only when the text is numeric, with the comma turned into a
                        ' dot, so "3,5" becomes "col =3.5".
                        If col.DataType.FullName = GetType(String).FullName Then
                            strFilter &= col.ColumnName & " Like '*" & EscapeLikeValue(Filter) & "*' OR "
                        ElseIf col.DataType.FullName <> GetType(DateTime).FullName AndAlso IsNumeric(Filter) Then
                            strFilter &= col.ColumnName & " =" & Filter.Replace(",", ".") & " OR "
                        End If
                    Next
                    If strFilter <> String.Empty Then
                        If Not m_dt Is Nothing Then
                            ' Cuts the trailing "OR " from the last clause so the expression
                            ' parses.
                            strFilter = strFilter.Substring(0, strFilter.Length - 3)
                            Dim dv As New DataView(m_dt, strFilter, "", DataViewRowState.CurrentRows)
                            TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgTuerliste, dv)
                            lbFilter.Text = "Anzahl: " & dv.Count
                        End If
                    Else
                        lbFilter.Text = "keine Daten gefunden!"
                    End If
                End If
            Else
                ' If loading failed, m_dt is Nothing here; the exception is caught below and shown
                ' in a message box.
                TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgTuerliste, New DataView(m_dt, "", "", DataViewRowState.CurrentRows))
                lbFilter.Text = "Anzahl: " & m_dt.Rows.Count
            End If
        Catch ex As Exception
            MsgBox("Fehler beim befüllen. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Escapes the user text for a DataView Like pattern: wildcards and brackets go inside brackets
    ''' and apostrophes are doubled, so "a*b'" becomes "a[*]b''".
    ''' </summary>
    Private Shared Function EscapeLikeValue(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In value
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function


    Private Sub dgTuerliste_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTuerliste.CellContentClick
        Try
            ' The header row and the row header have index -1 and are ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim dgr As DataGridViewRow = dgTuerliste.Rows(e.RowIndex)
                If dgTuerliste.Columns(e.ColumnIndex).Name = "colRKVID" Then
                    ' The cell value is converted to String implicitly.
                    pTuerID = dgr.Cells("colRKVID").Value
                    RaiseEvent SetTuerID(Me, New EventArgs)
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(SMZylinderTuerliste), "Fehler beim Zuweisen.", ex)
        End Try

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub tbSearch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilterZylinder.KeyDown
        txtFilterZylinder.ForeColor = Drawing.Color.Black
        m_lastKeytime = Now
    End Sub

    Private Sub OnTimer(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If m_lastKeytime.HasValue Then
            ' Refilters once 100 ms or more have passed since the last key, for example a key at
            ' 10.000 s and a tick at 10.120 s.
            If (Now - m_lastKeytime.Value).TotalMilliseconds >= 100 Then
                m_lastKeytime = Nothing
                If SmMain.TextboxEintrag(txtFilterZylinder.Text, "Suchfeld") Then
                    FillList(txtFilterZylinder.Text)
                End If
            End If
        End If
    End Sub

    Private Sub picFilter_Click(sender As Object, e As System.EventArgs) Handles picFilter.Click
        If SmMain.TextboxEintrag(txtFilterZylinder.Text, "Suchfeld") Then
            FillList(txtFilterZylinder.Text)
        End If
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As System.EventArgs) Handles txtFilterZylinder.TextChanged
        ' Skips the placeholder that Leave writes, so restoring it does not filter for it.
        If txtFilterZylinder.Text <> My.Resources.strFilterBox Then
            txtFilterZylinder.ForeColor = Drawing.Color.Black
            FillList(txtFilterZylinder.Text)
        End If
    End Sub

    Private Sub txtFilter_Enter(sender As Object, e As System.EventArgs) Handles txtFilterZylinder.Enter
        If txtFilterZylinder.Text = My.Resources.strFilterBox Then
            txtFilterZylinder.ForeColor = Drawing.Color.Gray
            txtFilterZylinder.SelectionStart = 1
            txtFilterZylinder.SelectionLength = 0
            ' Clearing the text raises TextChanged with an empty string, which shows all rows
            ' again.
            txtFilterZylinder.Text = ""
        Else
            txtFilterZylinder.ForeColor = CType(IIf(txtFilterZylinder.Text.Length > 0, Drawing.Color.Black, Drawing.Color.Gray), Drawing.Color)
        End If
    End Sub

    Private Sub txtFilter_Leave(sender As Object, e As System.EventArgs) Handles txtFilterZylinder.Leave
        txtFilterZylinder.ForeColor = Drawing.Color.Gray
        txtFilterZylinder.BackColor = Drawing.Color.White
        If txtFilterZylinder.Text.Length = 0 Then
            ' An empty box gets the placeholder back; TextChanged then ignores it.
            txtFilterZylinder.Text = My.Resources.strFilterBox
        End If
    End Sub
End Class
