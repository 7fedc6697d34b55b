' Imports the lock plan from the selected worksheets of an EVVA Excel workbook into the current
' locking system after deleting that system's existing data. Each checked sheet is read row by row
' from row 6: every row is a cylinder, and the columns from 9 to the right are keys, with the key
' number in row 4, the name in row 2 and the count in row 3. An "X" where a cylinder row meets a
' key column becomes an assignment. Zero quantities are settled through a Yes/All/No/None dialog
' whose answer is kept in insertZyl and insertKey. All database work runs inside one m_ds
' transaction.
Imports OfficeOpenXml

Imports System.IO
Imports System.Data.OleDb
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.BasicFunctions
Imports TORTERIO.XMLStructure.BasicProperties
Imports TORTERIO.Oracle
Imports TORTERIO.Win.Controls
Imports RKVView.BLL
Imports System.ServiceModel
Imports GarlaRen.CrossTables
Imports DRARALIODatabaseFunctions.ClassDatabase
Imports DRARALIODatabaseFunctions


Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form

    Private Sub llbEvvaImport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbEvvaImport.LinkClicked
        ' The import is cancelled when the user answers No. The warning tells them that all data
        ' already stored for this locking system will be deleted.
        If AskImport("Wollen Sie wirklich einen EVVA Import dürchführen?" & vbNewLine + "Alle bereits vorhandenen Daten dieser Anlage werden gelöscht!") = vbNo Then
            Exit Sub
        End If

        ' The progress form stays on top so that the messages written by WriteToProgressbar remain
        ' visible while the modal quantity dialogs below are open.
        Dim progress As New FProgress
        progress.Show()
        progress.TopMost = True
        WriteToProgressbar(progress, "Beginn Import")

        ' The import only proceeds when a file path has been entered. Otherwise the Else branch at
        ' the end asks the user to choose a file.
        If Trim(tbEVVAImport.Text <> "") Then
            Try
                ' The transaction is opened before delete_SA so that the deletion and every later
                ' insert are part of the same unit of work.
                m_ds.BeginTransaction()
                delete_SA()
                WriteToProgressbar(progress, "Daten zur Schließanlage wurden gelöscht")
                Dim excelFile As New FileInfo(tbEVVAImport.Text)

                Using p As New ExcelPackage(excelFile)

                    ' Data rows start at row 6 and key columns start at column 9. Column 6 holds
                    ' the cylinder count and column 5 holds the cylinder number, although the
                    ' variable names suggest the opposite. The value 4 is used twice: as a column
                    ' index (a name for the row) and as a row index (the row holding the key
                    ' numbers).
                    Dim offsetsfixcells As Integer = 6
                    Dim offsetsfixcellsvalue As Integer = 9
                    Dim offsetzylindernr As Integer = 6
                    Dim offsetzylindername As Integer = 5

                    Dim offsetkeynrcell As Integer = 4
                    Dim offsetkeyvalcell As Integer = 4
                    Dim offsetKeyNrRow As Integer = 2
                    Dim offsetcountKeyInstallation As Integer = 3

                    ' alle ausgewählten worksheets durchlaufen
                    For Each SheetName In CheckedListBox1.CheckedItems

                        ' Each checked entry in CheckedListBox1 is used directly as a worksheet
                        ' name in the workbook.
                        Dim ws As ExcelWorksheet = p.Workbook.Worksheets.Item(CStr(SheetName))

                        ' The sheet's used range decides how far the row and column loops may run.
                        Dim rows As Integer = ws.Dimension.End.Row
                        Dim cols As Integer = ws.Dimension.End.Column

                        '##progress
                        progress.ProgressBar1.Maximum = rows + offsetsfixcells
                        progress.ProgressBar1.Minimum = 0
                        progress.ProgressBar1.Value = 0

                        ' Every variable declared with an initializer is reset for each sheet. As
                        ' a result, "Alle" and "Keine" answers do not carry over to the next
                        ' sheet.
                        Dim zylindernr As String = ""
                        Dim zylindername As String = ""
                        Dim anzahl As Integer
                        Dim schluesselnr As String = ""
                        Dim schluesselname As String = ""
                        Dim zylinderNummer As String = ""
                        Dim colart As String = ""
                        Dim colbem As String = ""
                        Dim insertZyl As String = "Ja"
                        Dim insertKey As String = "Ja"
                        Dim zylanzahl As Integer
                        ' Maps a key column index to the key count decided while the first data
                        ' row was processed. Later rows reuse that count for their assignments.
                        Dim keyanzahl As New Dictionary(Of Integer, Integer)

                        For row As Integer = offsetsfixcells To rows 'für Zeilen

                            progress.ProgressBar1.Value = progress.ProgressBar1.Value + 1
                            progress.Refresh()
                            ' A "Ja" or "Nein" answer only applies to the row it was given for, so
                            ' it is cleared and the dialog can appear again. "Alle" and "Keine"
                            ' stay in force for the remaining rows of the sheet.
                            If insertZyl = "Ja" Or insertZyl = "Nein" Then
                                insertZyl = ""
                            ElseIf insertZyl = "Alle" Then
                                insertZyl = "Alle"
                            End If

                            ' The first row with an empty cylinder number cell (column 5) ends the
                            ' row loop for the current sheet.
                            If ws.Cells(row, offsetzylindername).Value & "" = "" Then

                                Exit For

                            End If

                            '*****************************************************************
                            ' Zylinder
                            '*****************************************************************
                            zylindernr = Trim(CStr(ws.Cells.Item(row, offsetzylindername).Value))

                            If Trim(zylindernr) <> "" Then
                                ' The single quotes in the number are doubled so that the value
                                ' can be embedded in the SQL literal. The lookup is limited to the
                                ' current system, m_SAId.
                                Dim queryz As String = "select zylinder_nr from t_schlm_zylinder where zylinder_nr='" & zylindernr.Replace("'", "''") & "' and anlagen_Id=" & m_SAId
                                Dim dtz As DataTable = m_ds.RunQuery(queryz)
                                Dim isonbutok As Boolean = False
                                ' Duplicate handling applies only when chkDoppelteZylinder is
                                ' checked and the number already exists. The LIKE pattern escapes
                                ' "_" as "[_]" because "_" in the separator would otherwise match
                                ' any single character.
                                If dtz.Rows.Count > 0 AndAlso chkDoppelteZylinder.Checked Then
                                    Dim queryz1 As String = "select zylinder_nr from t_schlm_zylinder where zylinder_nr " & " like '" & (zylindernr & m_ZylinderTrennzeichen.Replace("_", "[_]")).Replace("'", "''") & "%' and anlagen_id=" & m_SAId & " order by id desc "
                                    Dim dtz1 As DataTable = m_ds.RunQuery(queryz1)
                                    If dtz1.Rows.Count > 0 Then
                                        ' The row with the highest id among the matches is taken,
                                        ' and the part after its last separator is incremented.
                                        ' Example with separator "-": if "A12-2" is found, the new
                                        ' number becomes "A12-3". If nothing matches, the number
                                        ' becomes "A12-1".
                                        Dim st As String = dtz1.Rows(0)("zylinder_nr").ToString
                                        Dim sta As String() = st.Split(m_ZylinderTrennzeichen)
                                        ' If the matched number contains no separator part,
                                        ' zylindernr keeps its original value.
                                        If sta.Length > 1 Then
                                            zylindernr = zylindernr & m_ZylinderTrennzeichen & sta(sta.Length - 1) + 1
                                        End If
                                    Else
                                        zylindernr = zylindernr & m_ZylinderTrennzeichen & "1"
                                    End If

                                    ' Marks that the duplicate has been given a new number, so the
                                    ' cylinder is inserted instead of being skipped.
                                    isonbutok = True
                                End If

                                ' The existing cylinder is not inserted again. Its count is still
                                ' read, however, because the key assignments further down need
                                ' zylanzahl >= 1 for this row.
                                If dtz.Rows.Count > 0 AndAlso isonbutok = False Then ' immer schon vorhanden-->überspringen

                                    WriteToProgressbar(progress, "Zylinder " & zylindernr & " ist bereits vorhanden.")
                                    zylanzahl = Val(ws.Cells(row, offsetzylindernr).Value() & "")

                                Else ' noch nicht vorhanden

                                    ' The cylinder name is taken from column 4. If that cell is
                                    ' blank, it falls back to the number in column 5. If neither
                                    ' cell yields a name, the whole import is abandoned.
                                    If ws.Cells(row, offsetkeynrcell).Value IsNot Nothing AndAlso ws.Cells(row, offsetkeynrcell).Value.ToString.Trim(" ") <> "" Then
                                        zylindername = CStr(ws.Cells.Item(row, offsetkeynrcell).Value)
                                    ElseIf ws.Cells(row, offsetzylindername).Value IsNot Nothing AndAlso ws.Cells(row, offsetzylindername).Value.ToString.Trim(" ") <> "" Then
                                        zylindername = ws.Cells.Item(row, offsetzylindername).Value.ToString.Trim(" ")
                                    Else
                                        WriteToProgressbar(progress, "Es konnte kein Zylindername gesetzt werden-->Abbruch")
                                        Exit Sub
                                    End If

                                    ' A positive numeric value in column 6 is used directly as the
                                    ' count. Any other value goes through the zero-count handling
                                    ' below.
                                    If IsNumeric(ws.Cells(row, offsetzylindernr).Value()) AndAlso ws.Cells(row, offsetzylindernr).Value() > 0 Then
                                        zylanzahl = ws.Cells(row, offsetzylindernr).Value()
                                    Else
                                        If ws.Cells(row, 6).Value() = 0 Or insertZyl = "Keine" Then
                                            WriteToProgressbar(progress, "Zylinder " & zylindernr & " Anzahl = 0 ")
                                            If insertZyl = "Keine" Then
                                                zylanzahl = ws.Cells(row, offsetzylindernr).Value()
                                            End If
                                            ' While "Alle" is in force, every zero count becomes 1
                                            ' without asking. While "Keine" is in force, the count
                                            ' from the sheet is kept and no dialog is shown.
                                            If insertZyl = "Alle" Then
                                                zylanzahl = 1
                                            ElseIf Not (insertZyl = "Keine" And zylanzahl = 0) AndAlso Not (insertZyl = "Keine" And zylanzahl >= 1) Then
                                                Dim myNewDialog As Form
                                                myNewDialog = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Zylinder darf nicht 0 sein!")
                                                myNewDialog.TopMost = True
                                                ' The icon handle created by GetHicon is not owned
                                                ' by the Icon created from it. It is therefore
                                                ' released with DestroyIcon once the dialog has
                                                ' closed.
                                                Dim hIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
                                                myNewDialog.Icon = Icon.FromHandle(hIcon)
                                                myNewDialog.StartPosition = FormStartPosition.CenterParent
                                                myNewDialog.Text = "Anzahl ändern..."
                                                myNewDialog.ShowDialog(Me)
                                                DestroyIcon(hIcon)
                                                ' Yes means insert this cylinder with count 1. OK
                                                ' means "Alle": count 1 for this and all later zero
                                                ' rows. No skips only this row. Ignore means
                                                ' "Keine": skip this and all later zero rows. Abort
                                                ' ends the whole import.
                                                If myNewDialog.DialogResult = DialogResult.Yes Then
                                                    insertZyl = "Ja"
                                                    zylanzahl = 1
                                                ElseIf myNewDialog.DialogResult = DialogResult.OK Then
                                                    insertZyl = "Alle"
                                                    zylanzahl = 1
                                                ElseIf myNewDialog.DialogResult = DialogResult.No Then
                                                    insertZyl = "Nein"
                                                    zylanzahl = 0
                                                ElseIf myNewDialog.DialogResult = DialogResult.Ignore Then
                                                    insertZyl = "Keine"
                                                    zylanzahl = 0
                                                ElseIf myNewDialog.DialogResult = DialogResult.Abort Then
                                                    MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' The cylinder is inserted when the choice is Ja or Alle, when
                                    ' the count is at least 1, or when no answer is pending for
                                    ' this row. A row answered with Nein, or with Keine and count
                                    ' 0, is skipped.
                                    If insertZyl = "Ja" Or insertZyl = "Alle" Or zylanzahl >= 1 Or insertZyl = "" Then
                                        zylinderNummer = ws.Cells(row, 7).Value & ""
                                        ' A positive count in column 6 replaces the count of 1
                                        ' that the dialog set. Column 7 supplies the value that is
                                        ' passed as "Art" to the special-character check and to
                                        ' insert_zylinder.
                                        If Not ws.Cells(row, offsetzylindernr).Value() Is Nothing Then
                                            If ws.Cells(row, offsetzylindernr).Value() > 0 Then
                                                zylanzahl = Val(ws.Cells(row, offsetzylindernr).Value() & "")
                                                zylinderNummer = ws.Cells(row, 7).Value
                                            End If
                                        End If
                                        ' Column 3 supplies colart and column 8 supplies colbem
                                        ' for insert_zylinder.
                                        If Not ws.Cells(row, 3) Is Nothing Then

                                            colart = ws.Cells(row, 3).Value
                                        End If
                                        If Not ws.Cells(row, 8) Is Nothing Then

                                            colbem = ws.Cells(row, 8).Value
                                        End If
                                        ' If the number, the name or the column 7 value fails
                                        ' SmMain.sonderzeichen, the import stops at once.
                                        If Not SmMain.sonderzeichen(zylindernr, "Zylindernummer") OrElse Not SmMain.sonderzeichen(zylindername, "Zylindername") OrElse Not SmMain.sonderzeichen(zylinderNummer, "Art") Then
                                            WriteToProgressbar(progress, "Zylinder " & zylindernr & " ist keine Zahl")
                                            Exit Sub
                                        End If

                                        ' abfrage_zylinder_lookupwerte is called with the trimmed
                                        ' column 7 value immediately before the insert, so the
                                        ' lookup runs before the insert for every cylinder.
                                        abfrage_zylinder_lookupwerte(Trim(zylinderNummer), "", "", "")
                                        insert_zylinder(zylindernr, zylindername, CStr(zylanzahl), zylinderNummer, colart, colbem)
                                    End If
                                End If

                                '*****************************************************************
                                ' Schlüssel
                                '*****************************************************************

                                If ws.Cells(row, 1) IsNot Nothing Then
                                    ' A positive value in column 1 creates a key of type
                                    ' "Eigenschlüssel". Its number comes from column 5, its name
                                    ' from column 4 and its count from column 1. The key is
                                    ' assigned to this row's cylinder number, including any
                                    ' duplicate suffix.
                                    If ws.Cells(row, 1).Value > 0 Then
                                        Dim schluesselnr1 As String = Trim(ws.Cells(row, 5).Value.ToString)
                                        insert_schluessel(schluesselnr1, ws.Cells(row, 4).Value, ws.Cells(row, 1).Value, m_SAId, m_HerstellerId, "Eigenschlüssel")
                                        insert_zuweisung(schluesselnr1, zylindernr)
                                    End If
                                End If
                                ' The key columns are read from column 9 to the right until a
                                ' column has an empty key number in row 4.
                                For column As Integer = offsetsfixcellsvalue To cols  'für die Schlüssel(Spaltenüberschriften)
                                    If ws.Cells(offsetkeyvalcell, column).Value Is Nothing OrElse ws.Cells(offsetkeyvalcell, column).Value.ToString = "" Then
                                        Exit For
                                    End If

                                    schluesselnr = Trim(ws.Cells(offsetkeyvalcell, column).Value.ToString)

                                    ' The count for this key is read from row 3 of the same
                                    ' column.
                                    anzahl = ws.Cells(offsetcountKeyInstallation, column).Value

                                    ' Keys are created only while the first data row is processed,
                                    ' so the quantity question is asked once per key column. Later
                                    ' rows reuse the quantity decided there and only set assignments.
                                    If row = offsetsfixcells Then
                                        ' The same reset rule as for cylinders applies here.
                                        ' Because this block only runs for the first data row, the
                                        ' dialog can appear at most once per key column.
                                        If insertKey = "Ja" Or insertKey = "Nein" Then
                                            insertKey = ""
                                        ElseIf insertKey = "Alle" Then
                                            insertKey = "Alle"
                                        End If

                                        ' A zero count, or a "Keine" choice already in force, goes
                                        ' through the dialog logic. A positive count takes the
                                        ' Else branch and sets "Ja".
                                        If anzahl = "0" OrElse insertKey = "Keine" OrElse Trim(anzahl).Length = 0 Then
                                            WriteToProgressbar(progress, "Schlüssel " & schluesselnr & " Anzahl ist 0")
                                            If insertKey = "Keine" AndAlso Trim(ws.Cells(offsetcountKeyInstallation, column).Value) <> "" Then
                                                anzahl = ws.Cells(offsetcountKeyInstallation, column).Value
                                            End If

                                            ' While "Alle" is in force, the count becomes 1. While
                                            ' "Keine" is in force, no dialog is shown and the
                                            ' count from row 3 is kept.
                                            If insertKey = "Alle" Then
                                                anzahl = 1
                                            ElseIf insertKey <> "Keine" AndAlso Not (insertKey = "Keine" And anzahl = 0) AndAlso Not (insertKey = "Keine" And anzahl >= 1) Then
                                                Dim myNewDialog As Form
                                                myNewDialog = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Schlüssel darf nicht 0 sein!")
                                                myNewDialog.TopMost = True
                                                Dim hIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
                                                myNewDialog.Icon = Icon.FromHandle(hIcon)
                                                myNewDialog.StartPosition = FormStartPosition.CenterParent
                                                myNewDialog.Text = "Anzahl ändern..."
                                                myNewDialog.ShowDialog(Me)
                                                DestroyIcon(hIcon)
                                                ' The dialog results map the same way as for
                                                ' cylinders: Yes and OK set the count to 1, No and
                                                ' Ignore set it to 0, and Abort ends the import.
                                                If myNewDialog.DialogResult = DialogResult.Yes Then
                                                    insertKey = "Ja"
                                                    anzahl = 1
                                                ElseIf myNewDialog.DialogResult = DialogResult.OK Then
                                                    insertKey = "Alle"
                                                    anzahl = 1
                                                ElseIf myNewDialog.DialogResult = DialogResult.No Then
                                                    insertKey = "Nein"
                                                    anzahl = 0
                                                ElseIf myNewDialog.DialogResult = DialogResult.Ignore Then
                                                    insertKey = "Keine"
                                                    anzahl = 0
                                                ElseIf myNewDialog.DialogResult = DialogResult.Abort Then
                                                    MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                                                    Exit Sub
                                                End If
                                            End If
                                        Else
                                            insertKey = "Ja"
                                            anzahl = ws.Cells(offsetcountKeyInstallation, column).Value
                                        End If

                                        If insertKey = "Ja" Or insertKey = "Alle" Or (anzahl >= 1) Then
                                            ' A key number that already exists in this system is
                                            ' not inserted again. Its count is still stored in
                                            ' keyanzahl, so its assignments are still created.
                                            Dim queryKey As String = "select schluessel_nr from t_schlm_schluessel where schluessel_nr='" & schluesselnr.Replace("'", "''") & "' and anlagen_id=" & m_SAId
                                            Dim dtk As DataTable = m_ds.RunQuery(queryKey)
                                            If dtk.Rows.Count > 0 Then ' schon vorhanden
                                                WriteToProgressbar(progress, "Schlüssel " & schluesselnr & " bereits vorhanden")
                                            Else ' noch nicht vorhanden
                                                ' The key name comes from row 2. An empty name is
                                                ' stored as "_".
                                                schluesselname = Trim(ws.Cells(offsetKeyNrRow, column).Value)
                                                If schluesselname = "" Then
                                                    schluesselname = "_"
                                                End If

                                                If schluesselnr <> "" Then
                                                    ' A special character in the key number or the key
                                                    ' name stops the import, and the user is asked to
                                                    ' fix the sheet and run the import again.
                                                    If Not SmMain.sonderzeichen(schluesselnr, "Schlüsselnummer") OrElse Not SmMain.sonderzeichen(schluesselname, "Schlüsselname") Then
                                                        WriteToProgressbar(progress, "Bitte entfernen Sie die Sonderzeichen beim Schlüssel:" & schluesselnr)
                                                        WriteToProgressbar(progress, "und starten Sie danach den Import neu")
                                                        Exit Sub
                                                    End If
                                                    If IsNumeric(anzahl) And anzahl > 0 Then
                                                        insert_schluessel(schluesselnr, schluesselname, anzahl, m_SAId, m_HerstellerId)
                                                    End If
                                                End If
                                            End If
                                        End If

                                        ' The decided count is stored for the column. Columns
                                        ' never handled in the first row keep the count read from
                                        ' row 3.
                                        keyanzahl(column) = anzahl
                                    ElseIf keyanzahl.ContainsKey(column) Then
                                        anzahl = keyanzahl(column)
                                    End If

                                    ' An assignment is created only when both the key count and
                                    ' the cylinder count are at least 1 and the crossing cell
                                    ' contains "X" or "x".
                                    If anzahl >= 1 And zylanzahl >= 1 Then
                                        If ws.Cells(row, column).Value = "X" Or ws.Cells(row, column).Value = "x" Then
                                            insert_zuweisung(schluesselnr, zylindernr)
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    Next

                End Using
                ' CommitTransaction is reached only after every checked sheet has been processed.
                ' The Exit Sub branches above leave the Try block without reaching it.
                m_ds.CommitTransaction()
                WriteToProgressbar(progress, "Daten erfolgreich importiert")
                MsgBox ("Import war erfolgreich.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information)
            Catch ex As Exception
                ' Any exception from EPPlus or m_ds ends up here. The user sees the German
                ' rollback notice followed by the exception text.
                MsgBox ("Fehler beim Schließplanimport. Daten wurden wieder zurückgesetzt" & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
            Finally
                ' The Finally block runs on every exit from the Try block, including the Exit Sub
                ' branches and the successful path after CommitTransaction.
                m_ds.RollbackTransaction()
            End Try
        Else
            MsgBox("Bitte wählen sie ein File aus!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        End If
    End Sub


End Class
