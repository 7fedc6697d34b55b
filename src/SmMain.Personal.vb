' Drives the person view of the key management control: a grid of people, plus companies whose
' personal_id holds "Firma", with action buttons, check columns and date-based colouring. Cell
' clicks open modal dialogs for key return, room lookup and key assignment, then reload the
' affected lists and close the data source connection. A checkbox switches the grid between that
' person list and a key assignment list queried for the selected locking system. In that mode the
' bulk checkboxes and select buttons set row flags, and the print button passes the selected
' numbers to a confirmation dialog. Report windows are kept in m_ReportWindows by ID, and the
' closing, arrange, minimize and restore handlers all work on that shared dictionary.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLInterfaces
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.BLL
Imports Microsoft.Reporting.WinForms
Imports GarlaRen.Schluesselmanagement

Partial Public Class SmMain
    Inherits AbstractPlugInUC

    ''' <summary>
    ''' Klick auf die Schaltflächen und Kontrollkästchen der Schlüsselliste nach Personen
    ''' </summary>
    Private Sub dgPersonal_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgPersonal.CellContentClick
        Try
            ' Set only for company rows, so the return dialog treats the passed ID as a company
            ' number rather than a person ID.
            Dim firma As Boolean = False

            ' Header clicks report RowIndex -1 and are ignored, as are clicks on the row header
            ' column.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim dvr As DataGridViewRow = dgPersonal.Rows(e.RowIndex)
                ' Dispatch is by column name, so the handlers keep working if columns are
                ' reordered in the designer.
                Select Case dgPersonal.Columns(e.ColumnIndex).Name
                    Case colRueckgabe.Name 'Schlüsselrückgabe
                        Dim drvw As DataRowView = dvr.DataBoundItem
                        Dim dr As DataRow = drvw.Row
                        Dim strPersonalID As String = dr.Item("personal_id").ToString
                        ' Company rows carry "Firma" in personal_id, so their pnr becomes the ID
                        ' instead. For example, personal_id "Firma" with pnr 42 opens the dialog
                        ' for "42" with firma True.
                        If dr.Item("personal_id") = "Firma" Then
                            strPersonalID = dr.Item("pnr")
                            firma = True
                        End If

                        Dim inpRueckgabe As New SMPersKeyRueck(m_datasource, strPersonalID, cbSchliessanlage.SelectedValue, firma, False, m_SecPolicy)
                        Dim Form As Form = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, inpRueckgabe, FormBorderStyle.FixedDialog)
                        ' Lists are reloaded and the change is published for the selected system
                        ' only when the dialog ends with OK; cancelling leaves the grids as they
                        ' are.
                        If Form.ShowDialog(Me) = DialogResult.OK Then
                            FillSMPersonenliste()
                            FillSMSchluesselliste()
                            m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)
                        End If
                    Case colPerWelchenRaum.Name
                        ' The room lookup is keyed by the text of the colPnrId cell of the clicked
                        ' row.
                        Dim inpInfoNutzer As New SMPerWelchenRaum(m_datasource, dvr.Cells(colPnrId.Name).Value.ToString, cbSchliessanlage.SelectedValue, m_PlugInManager)

                        Dim Form As Form = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, inpInfoNutzer, FormBorderStyle.FixedDialog)
                        Form.ShowDialog(Me)

                    Case colCkAusgabe.Name, colCkDefekt.Name, colCkRueckgabe.Name
                        ' The three check columns are flipped here by negating the stored cell
                        ' value, so each content click toggles the flag in the bound row.
                        dvr.Cells(e.ColumnIndex).Value = Not dvr.Cells(e.ColumnIndex).Value

                    Case colKeyToPerson.Name
                        Dim drvw As DataRowView = dvr.DataBoundItem
                        Dim dr As DataRow = drvw.Row
                        Dim pnr As Integer = 0
                        ' pnr stays 0 for persons and carries the company number only for "Firma"
                        ' rows.
                        If dr.Item("personal_id") = "Firma" Then
                            pnr = dr.Item("pnr")
                        End If

                        Dim frm As New FKeysToPerson(m_datasource, dr.Item("ident").ToString, dr.Item("personal_id").ToString, cbSchliessanlage.SelectedValue, m_SecPolicy, True, pnr)
                        frm.StartPosition = FormStartPosition.CenterParent
                        ' The dialog result is not checked, so all five lists are reloaded after
                        ' every close, including a cancel.
                        Dim ret As DialogResult = frm.ShowDialog()
                        FillSMAnlagenliste()
                        FillSMZylinderliste()
                        FillSMSchluesselliste()
                        FillSMPersonenliste()
                        FillSMFirmenliste()

                End Select
            End If
        Catch ex As Exception
            ' Any failure in opening a dialog or reloading a list is reported together with the
            ' exception message.
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Öffnen des Fensters " & vbCrLf & ex.Message, ex)
        Finally
            ' Runs after every click, including clicks outside any handled column. Errors
            ' above are reported, and the connection is closed either way.
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Formatierung der Personalnummer und der Farben nach Austritts-, Pensions- und Abwesenheitsdatum.
    ''' </summary>
    Private Sub dgPersonal_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgPersonal.CellFormatting
        ' Header cells have a negative index and are left unformatted.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            ' Only the colPnrId cell of each row is styled; the other cells keep their default
            ' style.
            If dgPersonal.Columns(e.ColumnIndex).Name = colPnrId.Name Then
                If Not IsDBNull(dgPersonal.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                    Dim wert As String = dgPersonal.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    If wert <> String.Empty AndAlso wert.Length > 0 Then
                        ' Numbers starting with "9" are drawn in red, so "9123" turns red and
                        ' "1234" does not.
                        If wert.Substring(0, 1) = "9" Then
                            e.CellStyle.ForeColor = Color.Red
                        End If
                    End If
                    Dim drv As DataRowView
                    drv = CType(dgPersonal.Rows(e.RowIndex).DataBoundItem, DataRowView)
                    ' A blank or space-only date counts as missing. An exit date in the past gives
                    ' the cell a light blue background.
                    If Not IsDBNull(drv("ausdat")) AndAlso drv("ausdat").ToString.Replace(" ", "") <> String.Empty Then
                        If drv("ausdat") < Now Then
                            e.CellStyle.BackColor = Color.LightBlue
                        End If
                    End If
                    ' A pension date in the past also gives light blue, so either date alone is
                    ' enough.
                    If Not IsDBNull(drv("pensdt")) AndAlso drv("pensdt").ToString.Replace(" ", "") <> String.Empty Then
                        If drv("pensdt") < Now Then
                            e.CellStyle.BackColor = Color.LightBlue
                        End If
                    End If
                    ' The absence rule needs both the start and the end date to be filled.
                    If Not IsDBNull(drv("abwvon")) AndAlso Not IsDBNull(drv("abwbis")) AndAlso drv("abwvon").ToString.Replace(" ", "") <> String.Empty AndAlso drv("abwbis").ToString.Replace(" ", "") <> String.Empty Then
                        ' Green marks an absence that ends more than one month from now. An end
                        ' two months ahead turns green, one three weeks ahead does not. This check
                        ' runs last, so green replaces an earlier blue.
                        If CDate(drv("abwbis")).AddMonths(-1) > Now Then
                            e.CellStyle.BackColor = Color.LightGreen
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checkbox für die Ansicht der Personalliste oder Zeigen welcher Schlüssel 
    ''' welchen Privileg zugeorndet werden oder vergeben sind für die Personen.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles ckPerson.CheckedChanged
        ' Layout is suspended while many columns change visibility, and it is resumed in Finally
        ' even if loading fails.
        dgPersonal.SuspendLayout()
        Try
            ' Checked switches to the key assignment view: the flag columns and key number appear,
            ' and the per-person action columns are hidden.
            If ckPerson.Checked Then
                colCkAusgabe.Visible = True
                colCkRueckgabe.Visible = True
                colCkDefekt.Visible = True
                colPersonalSchlNr.Visible = True
                colRueckgabe.Visible = False
                colPerWelchenRaum.Visible = False
                colPersonalVergeben.Visible = False
                cmdBestDrucken.Visible = True
                ckGruppieren.Visible = True
                ckAusgabe.Visible = True
                ckRueckgabe.Visible = True
                ckDefekt.Visible = True
                ' Assignments are left-joined to persons and kept when dvernr is 0, 1 or null. The
                ' null case keeps assignments that have no matching person row. Only the locking
                ' system currently selected in cbSchliessanlage is included.
                Dim sql As String = "select schluessel_nr as SCHLNR,personal_id, t_fms_person.pnr,rtrim(t_fms_person.ident) as ident from " &
                    "t_schlm_zuweisung_personal " &
                    "left join t_fms_person on t_schlm_zuweisung_personal.personal_id= t_fms_person.pnr " &
                    "where (t_fms_person.dvernr=0 or t_fms_person.dvernr=1 or t_fms_person.dvernr is null) and anlagen_id =" & CInt(cbSchliessanlage.SelectedValue)

                ' The query result replaces the grid's data source, so rows from the person list
                ' are gone until the view is switched back.
                dgPersonal.DataSource = m_datasource.RunQuery(sql)

            Else
                colCkAusgabe.Visible = False
                colCkRueckgabe.Visible = False
                colCkDefekt.Visible = False
                colPersonalSchlNr.Visible = False
                colRueckgabe.Visible = True
                colPerWelchenRaum.Visible = True
                colPersonalVergeben.Visible = True
                cmdBestDrucken.Visible = False
                ckGruppieren.Visible = False
                ' Unchecking rebuilds the person list through FillSMPersonenliste instead of
                ' restoring the earlier data source.
                FillSMPersonenliste()
                ckAusgabe.Visible = False
                ckRueckgabe.Visible = False
                ckDefekt.Visible = False

            End If
        Catch ex As Exception
            ' Any error here is shown only as a generic message, without the exception text.
            MsgBox("Fehler beim Laden der Personalliste", MsgBoxStyle.Critical)
        Finally
            dgPersonal.ResumeLayout()
            If m_datasource IsNot Nothing Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Button für Drucken neuer Schlüssel und Defekte Schlüssel für Personal
    ''' </summary>
    Private Sub cmdBestDrucken_Click(sender As Object, e As EventArgs) Handles cmdBestDrucken.Click
        Try
            Dim dt As DataGridView = dgPersonal
            Dim nr As String = ""
            Dim firmaNr As String = ""
            ' Each row ticked in colCkPnrID adds its PNR, in quotes, to the company list or the
            ' person list. Persons 12 and 15 give "'12','15'" once the trailing comma is removed.
            For Each row As DataGridViewRow In dt.Rows

                If CBool(row.Cells("colCkPnrID").Value) = True Then
                    Dim dvr As DataRowView = row.DataBoundItem
                    If dvr.Item("personal_id") = "Firma" Then
                        firmaNr &= "'" & dvr.Item("PNR").ToString & "',"
                    Else
                        nr &= "'" & dvr.Item("PNR").ToString & "',"
                    End If
                End If

            Next
            ' Removes the trailing comma that each appended item leaves behind.
            nr = nr.TrimEnd(",")
            firmaNr = firmaNr.TrimEnd(",")
            ' The print dialog opens only if at least one person or company is selected; otherwise
            ' the user gets a hint.
            If nr <> String.Empty OrElse firmaNr <> String.Empty Then
                Dim inpAusgabe As New SMPersAusdrucken(m_datasource, nr, cbSchliessanlage.SelectedValue, firmaNr)
                inpAusgabe.Text = "Bestätigungen ausdrucken..."
                ' Nothing is done after the dialog closes, whatever it returns.
                If inpAusgabe.ShowDialog(CType(Me, Windows.Forms.IWin32Window)) = DialogResult.OK Then

                End If
            Else
                MsgBox("Wählen Sie eine Person oder eine Firma aus", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Öffnen des Fenster(Ausdrucken) " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Groups the rows ticked in the given column by colPnrId. Each new key number is put in front
    ''' of the ones already stored, so keys A then B for person 7 give "'B' ,'A'". It then opens one
    ''' confirmation dialog per person and returns "ja" if no row was ticked, else "nein".
    ''' </summary>
    Private Function Ausdrucken(ByVal dt As DataGridView, ByVal spalte As String, ByVal Art As String)
        Dim bestaetigung As String = "ja"
        Dim kol As New Dictionary(Of String, String)
        Dim bef As String

        For Each row As DataGridViewRow In dt.Rows
            ' The cell value in the given column is used directly as the Boolean tick of the row.
            If row.Cells(spalte).Value Then
                ' A Dictionary key cannot be updated while adding, so the entry is removed and
                ' added again with the longer list.
                If kol.ContainsKey(row.Cells(colPnrId.Name).Value.ToString) Then
                    bef = kol.Item(row.Cells("colPnrId").Value.ToString)
                    kol.Remove(row.Cells(colPnrId.Name).Value.ToString)
                    kol.Add(row.Cells(colPnrId.Name).Value.ToString, "'" & row.Cells(colPersonalSchlNr.Name).Value.ToString & "' ," & bef)
                Else
                    kol.Add(row.Cells(colPnrId.Name).Value.ToString, "'" & row.Cells(colPersonalSchlNr.Name).Value.ToString & "'")
                End If
            End If

        Next

        For Each key As String In kol.Keys

            ' Becomes "nein" as soon as at least one confirmation is opened.
            bestaetigung = "nein"

            Dim mainBestaetigung As New Bestaetigung(Art, key, kol(key), m_datasource, cbSchliessanlage.SelectedValue, Now, Nothing, "", 1, Nothing, False, False)
            Dim Form As Form = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, mainBestaetigung, FormBorderStyle.FixedDialog)
            ' Dialogs are modal, so they appear one after another in the dictionary's key order.
            Form.ShowDialog(Me)

        Next

        Return bestaetigung
    End Function

    Private Sub ckAusgabe_CheckedChanged(sender As Object, e As EventArgs) Handles ckAusgabe.CheckedChanged
        ' Copies the bulk checkbox state into colCkAusgabe for every grid row, not only the
        ' visible ones.
        For Each row As DataGridViewRow In dgPersonal.Rows
            row.Cells("colCkAusgabe").Value = ckAusgabe.Checked
        Next
    End Sub

    Private Sub ckRueckgabe_CheckedChanged(sender As Object, e As EventArgs) Handles ckRueckgabe.CheckedChanged
        ' Same bulk update for the return column.
        For Each row As DataGridViewRow In dgPersonal.Rows
            row.Cells("colCkRueckgabe").Value = ckRueckgabe.Checked
        Next
    End Sub

    Private Sub ckDefekt_CheckedChanged(sender As Object, e As EventArgs) Handles ckDefekt.CheckedChanged
        ' Same bulk update for the defect column.
        For Each row As DataGridViewRow In dgPersonal.Rows
            row.Cells("colCkDefekt").Value = ckDefekt.Checked
        Next
    End Sub

    Private Sub cmdAlle_Click(sender As Object, e As EventArgs) Handles cmdAlle.Click
        For Each row As DataGridViewRow In dgPersonal.Rows
            ' Selects every row for the confirmation printout in cmdBestDrucken_Click.
            row.Cells("colCkPnrID").Value = True
        Next
    End Sub

    Private Sub cmdKeine_Click(sender As Object, e As EventArgs) Handles cmdKeine.Click
        For Each row As DataGridViewRow In dgPersonal.Rows
            ' Clears every row's print selection.
            row.Cells("colCkPnrID").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Berechtigung bedeutet, dass jeder oder einige Benutzer mit speziellen Rechte wie 'admin' 
    ''' Berichte über alle Berechtigungen oder für seine eigene Berechtigung ausdrucken lassen kann.
    ''' </summary>
    Private Sub cmdReport_Click(sender As Object, e As EventArgs)
        Try
            Dim berechtigungen() As String = {"000000-000-000"} 'admin Role
            Dim buchung As String = ""

            ' "-1" stands for no selected locking system, and then only a hint is shown.
            If cbSchliessanlage.SelectedValue <> "-1" Then

                Dim reportsPath As String = PlugInLib.PlugInManager.ReportsPath
                ' The report window gets the open connection, the current user's name and the
                ' filter scope Schliessanlage.
                Dim rptWindow As New FReports(reportsPath, "SM", berechtigungen, m_datasource.Connection, buchung, DRARALIOSecurityProvider.CurrentUser.Name, ReportWindowStyle.ShowOnlyChecked, EnumReportAusgabe.Immer) With {.Filter = FReports.FilterScope.Schliessanlage}

                ' The closing handler removes the window from m_ReportWindows again unless its Tag
                ' is "IGNORE".
                AddHandler rptWindow.FormClosing, AddressOf Me.ReportFormClosing

                AddHandler rptWindow.ArrangeReportWindows, AddressOf Me.ArrangeReportWindows
                AddHandler rptWindow.MinimizeReportWindows, AddressOf Me.MinimizeWindows
                AddHandler rptWindow.RestoreReportWindows, AddressOf Me.RestoreWindows

                'Event for UpdateData
                AddHandler rptWindow.UpdateReportDataSetEvent, AddressOf Me.UpdateReportDataset

                'Parameter für den Bericht setzen (ID, Filter)
                rptWindow.SQLParameters.Add("@AnlagenID", CStr(cbSchliessanlage.SelectedValue))

                ' The system's row supplies the display name passed to the report below.
                Dim row As DataRow = FMSchluessel.GetSchliessanlage(m_datasource, cbSchliessanlage.SelectedValue)


                ' If no row is found, the failing Item access lands in the Catch and is reported.
                rptWindow.ReportParameters.Add(New ReportParameter("Schliessanlage", row.Item("name").ToString))

                'neuer Bericht anzeigen...
                m_ReportWindows.Add(rptWindow.ID, rptWindow)

                'Fenster anzeigen
                rptWindow.StartPosition = FormStartPosition.CenterScreen
                ' Shown without a dialog, so several reports can stay open and be arranged
                ' together.
                rptWindow.Show()
            Else
                MsgBox("Bitte wählen Sie eine Schließanlage aus, über die Sie Information erhalten wollen!", MsgBoxStyle.Information, "Liegenschaftskurzinfo...")
            End If


        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Bericht " & ex.Message, ex)
        End Try
    End Sub


    Private Sub UpdateReportDataset(sender As Object, e As UpdateReportDataSetEventArgs)

        Try

            ' Only the named report gets its data rewritten; for any other name UpdatedData is not
            ' set here.
            Select Case e.ReportName
                'Namen des Berichts ist Bericht der zeigt, welcher Schlüssel welche Tür und 
                'welches Möbel sperrt.
                Case "Welcher Schlüssel sperrt welche Tür"
                    ' Works on a copy, so the original report data stays unchanged.
                    e.UpdatedData = e.Data.Copy

                    For Each row As DataRow In e.UpdatedData.Rows
                        ' For furniture, its number takes the place of the door number in the
                        ' report column.
                        If (Not IsDBNull(row("tuersnr_moebel"))) AndAlso Len(row("tuersnr_moebel")) > 0 Then
                            row("tuersnri") = row("tuersnr_moebel")
                        End If

                    Next
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReportFormClosing(sender As Object, e As FormClosingEventArgs)
        Try


            Dim fReport As FReports = CType(sender, FReports)
            Dim id = fReport.ID
            ' A window tagged "IGNORE" stays registered when it closes; any other window is
            ' removed by its ID.
            If m_ReportWindows.ContainsKey(id) Then
                'Schliessen des Fensters wurde auch behandelt, nur wenn das Fenster geschlossen wird.
                If fReport.Tag <> "IGNORE" Then m_ReportWindows.Remove(id)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Alle geöffneten Berichte werden im gleichen Format Platziert.
    ''' Das breite des Bildschirms wird je nach der Anzahl der geöffneten Berichte 
    ''' und Berechnen der breite durch die Anzahl der geöffneten Berichte geteilt werden.
    ''' </summary>
    Private Sub ArrangeReportWindows(sender As Object, e As EventArgs)

        'Screen finden
        Dim rptWindow As FReports = CType(sender, FReports)
        ' Every registered report is placed on the screen of the window that asked for the
        ' arrangement.
        Dim scr As Screen = Screen.FromHandle(rptWindow.Handle)

        'Breite berechnen
        Dim wd As Integer = CInt(scr.WorkingArea.Width / m_ReportWindows.Count)

        'Fenster nebeneinander platzieren
        Dim idx As Integer = 0
        For Each frm As Form In m_ReportWindows.Values
            ' The state is set to Normal first so the new position and size also take effect on
            ' minimized or maximized windows.
            frm.WindowState = FormWindowState.Normal
            frm.Location = New Point(wd * idx, 0)
            frm.Size = New Size(wd, scr.WorkingArea.Height)
            idx += 1
        Next
    End Sub

    Private Sub MinimizeWindows(sender As Object, e As EventArgs)

        'Alle verkleinern
        For Each frm As Form In m_ReportWindows.Values
            ' Minimizes every registered report window.
            frm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub RestoreWindows(sender As Object, e As EventArgs)

        'Alle Wiederherstellen
        For Each frm As Form In m_ReportWindows.Values
            ' Restores every registered report window to normal size.
            frm.WindowState = FormWindowState.Normal
        Next
    End Sub

    Private Sub cmnuReportUebersicht_Click(sender As Object, e As EventArgs) Handles cmnuReportUebersicht.Click
        ' Each click creates a new overview for the selected system and stores it in m_ReportUe,
        ' replacing the previous reference.
        m_ReportUe = New ReportUebersicht(m_datasource, CStr(cbSchliessanlage.SelectedValue))
        m_ReportUe.Show(Me)
    End Sub
End Class
