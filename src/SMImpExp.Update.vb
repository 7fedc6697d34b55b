' Updates the cylinders, keys and key-to-cylinder assignments of the current locking system
' (m_SAId) from an Excel lock plan chosen on the form. The click handler opens the workbook
' through Excel COM automation and walks cylinder rows from row 9. For each row it walks key
' columns from column 11, compares each item with the database, and updates it only when some
' value differs or inserts it when the number is new. Zero or empty counts are settled through a
' Ja/Alle/Nein/Keine dialog, whose answer is carried in strZmehrfach and strSverloren across rows
' and columns. Each key/cylinder pair has its assignment deleted, then re-created when the
' crossing cell holds an X.
Imports System.IO
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Math

Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the whole update in one pass inside a Try. Any Exit Sub in the loops still passes
    ''' through Finally, which closes the connection and calls ImpExcelSchliessen.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Any answer except No continues.
        If AskImport("Wollen Sie wirklich ein Update dürchführen?") <> MsgBoxResult.No Then
            Try

                If Trim(tbImport.Text <> "") Then
                    If cbExcelImport.SelectedItem IsNot Nothing Then
                        Dim iB As Integer
                        ' Gets an Excel application object through COM; when none comes back the
                        ' handler leaves before touching the database.
                        Exl = GetObject("", "Excel.Application")
                        Dim iRow As Integer
                        Dim iColumns As Integer
                        If Exl Is Nothing Then
                            Exit Sub
                        End If
                        ' The connection is opened once, and the single command created from it is
                        ' reused for every update and delete below, then disposed after the loops.
                        m_ds.OpenConnection()

                        Dim oledbcommand As DbCommand = (m_ds.Connection.CreateCommand())

                        Exl.Workbooks.Open(tbImport.Text)
                        ' Selecting the chosen sheet makes it the ActiveSheet, which every Cells
                        ' read in the loops refers to.
                        Exl.ActiveWorkbook.Sheets(cbExcelImport.SelectedItem).Select()
                        Dim strZnr As String = ""
                        Dim strSnr As String = ""
                        Dim strZart As String = ""
                        Dim strZSystem As String = ""
                        Dim strZname As String = ""
                        Dim strSname As String = ""
                        Dim strZlaenge As String = ""
                        Dim strZfarbe As String = ""
                        Dim strSart As String = ""
                        Dim strSmehrfach As String = ""
                        ' Holds the answer for zero cylinder counts. It starts as "Ja", so the
                        ' first row resets it to "" like any row after a one-row answer.
                        Dim strZmehrfach As String = "Ja"
                        ' Does the same for key counts. Both keep their value across rows and
                        ' columns, so "Alle" stays in force for the rest of the import.
                        Dim strSverloren As String = "Ja"
                        Dim iSanzahl As Integer
                        Dim iSverloren As Integer
                        ' The text of the sheet selection is used as the sheet index for sizing
                        ' the used range.
                        Dim iColCount As Integer = CInt(cbExcelImport.Text)

                        iRow = Exl.ActiveWorkbook.Sheets(iColCount).UsedRange.Rows.Count
                        iColumns = Exl.ActiveWorkbook.Sheets(iColCount).UsedRange.Columns.Count

                        Dim progress As New FProgress()
                        progress.Show()

                        progress.TopMost = True

                        progress.ProgressBar1.Value = 0
                        ' The bar is sized by the sheet's used row count and advances once per
                        ' visited row.
                        progress.ProgressBar1.Maximum = Exl.ActiveWorkbook.Sheets(iColCount).UsedRange.Rows.Count
                        progress.ProgressBar1.Minimum = 0

                        ' Cylinders are read from row 9 on; the first row with an empty column 10
                        ' (cylinder number) ends the loop.
                        For i = 9 To 1000
                            progress.ProgressBar1.Value += 1
                            ' A "Ja" or "Nein" answer covers only the row it was given for, so it
                            ' is cleared here; "Alle" and "Keine" carry over.
                            If strZmehrfach = "Ja" Or strZmehrfach = "Nein" Then
                                strZmehrfach = ""
                            ElseIf strZmehrfach = "Alle" Then
                                strZmehrfach = "Alle"
                            End If

                            If Exl.ActiveSheet.Cells(i, 10).value = "" Then
                                Exit For
                            End If
                            strZnr = Trim(Exl.ActiveSheet.Cells(i, 10).value)
                            strZname = Exl.ActiveSheet.Cells(i, 2).value
                            ' An empty name is stored as "_", and key names below are handled the
                            ' same way.
                            If strZname = "" Then strZname = "_"
                            ' Appending "" turns an empty cell into a string, so Val yields 0.
                            iSanzahl = Val(Exl.ActiveSheet.Cells(i, 3).value & "")
                            strZart = Exl.ActiveSheet.Cells(i, 6).value
                            strZSystem = Exl.ActiveSheet.Cells(i, 7).value
                            strZlaenge = Exl.ActiveSheet.Cells(i, 8).value
                            strZfarbe = Exl.ActiveSheet.Cells(i, 9).value

                            abfrage_Zylinder_lookupWerte(Trim(strZart), Trim(strZSystem), Trim(strZlaenge), Trim(strZfarbe))
                            ' A positive numeric count is taken as is. A zero or non-numeric count
                            ' opens the dialog unless "Alle" was chosen earlier, in which case 1
                            ' is used; "Keine" does not skip the dialog here. A negative number
                            ' matches neither branch and keeps the Val value.
                            If IsNumeric(Exl.ActiveSheet.Cells(i, 3).value) AndAlso Exl.ActiveSheet.Cells(i, 3).value > 0 Then
                                iSanzahl = CInt(Exl.ActiveSheet.Cells(i, 3).value)
                            ElseIf Not IsNumeric(Exl.ActiveSheet.Cells(i, 3).value) OrElse Exl.ActiveSheet.Cells(i, 3).value = 0 Then
                                If strZmehrfach = "Alle" Then
                                    iSanzahl = 1
                                Else
                                    Dim Frm As Form
                                    Frm = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Zylinder darf nicht 0 sein!")
                                    Dim hIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
                                    Frm.Icon = Icon.FromHandle(hIcon)
                                    Frm.StartPosition = FormStartPosition.CenterParent
                                    Frm.Text = "Anzahl ändern..."
                                    Frm.ShowDialog(Me)
                                    Frm.Dispose()
                                    ' GetHicon creates an icon handle that Icon.FromHandle does
                                    ' not own, so it is released here once the dialog is closed.
                                    DestroyIcon(hIcon)
                                    ' Yes gives count 1 for this row, OK ("Alle") gives 1 for this
                                    ' and every later zero row, No and Ignore give 0, and Abort
                                    ' ends the import.
                                    If Frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                                        strZmehrfach = "Ja"
                                        iSanzahl = 1
                                    ElseIf Frm.DialogResult = Windows.Forms.DialogResult.OK Then
                                        strZmehrfach = "Alle"
                                        iSanzahl = 1
                                    ElseIf Frm.DialogResult = Windows.Forms.DialogResult.No Then
                                        strZmehrfach = "Nein"
                                        iSanzahl = 0
                                    ElseIf Frm.DialogResult = Windows.Forms.DialogResult.Ignore Then
                                        strZmehrfach = "Keine"
                                        iSanzahl = 0
                                    ElseIf Frm.DialogResult = Windows.Forms.DialogResult.Abort Then
                                        MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.Information)
                                        Exit Sub
                                    End If

                                End If
                            End If
                            ' Cylinders are matched by number within the current system m_SAId.
                            Dim myds12 As DataTable = m_ds.RunQuery("select zylinder_nr from t_schlm_zylinder where zylinder_nr='" & SqlText(strZnr) & "' and anlagen_Id=" & m_SAId)
                            If myds12.Rows.Count > 0 Then
                                ' Only a count below 1 under a "Nein" or "Keine" answer skips
                                ' writing the cylinder.
                                If strZmehrfach = "Ja" Or strZmehrfach = "Alle" Or iSanzahl >= 1 Or strZmehrfach = "" Then
                                    ' The update runs only when this cylinder does not already have
                                    ' exactly these values, so unchanged rows cause no write.
                                    Dim myds3 As DataTable = m_ds.RunQuery("select zylinder_nr from t_schlm_zylinder where zylinder_nr='" & SqlText(strZnr) & "' and zyl_anzahl=" & iSanzahl & " and zylinderart='" & SqlText(strZart) & "' and zylindersystem='" & SqlText(strZSystem) & "' and zylinderlaenge='" & SqlText(strZlaenge) & "' and zylinderfarbe='" & SqlText(strZfarbe) & "' and zyl_name='" & SqlText(strZname) & "' and anlagen_id=" & m_SAId)
                                    If myds3.Rows.Count = 0 Then
                                        Dim sqlstring As String = "update t_schlm_zylinder set zyl_anzahl=" & iSanzahl & ", zylinderart='" & SqlText(strZart) & "',zylindersystem='" & SqlText(strZSystem) & "', zylinderlaenge='" & SqlText(strZlaenge) & "', zylinderfarbe='" & SqlText(strZfarbe) & "', zyl_name='" & SqlText(strZname) & "' where zylinder_nr ='" & SqlText(strZnr) & "' and anlagen_id=" & m_SAId
                                        oledbcommand.CommandText = sqlstring
                                        oledbcommand.ExecuteNonQuery()
                                    End If
                                End If
                            Else
                                If strZmehrfach = "Ja" Or strZmehrfach = "Alle" Or iSanzahl >= 1 Or strZmehrfach = "" Then
                                    ' New cylinder values are checked with SmMain.sonderzeichen
                                    ' first; a False result for any of them ends the whole import.
                                    If Not SmMain.sonderzeichen(strZnr, "Zylindernummer") Then Exit Sub
                                    If Not SmMain.sonderzeichen(strZname, "Zylindername") Then Exit Sub
                                    If Not SmMain.sonderzeichen(strZart, "Art") Then Exit Sub
                                    If Not SmMain.sonderzeichen(strZSystem, "System") Then Exit Sub
                                    If Not SmMain.sonderzeichen(strZlaenge, "Länge") Then Exit Sub
                                    If Not SmMain.sonderzeichen(strZfarbe, "Farbe") Then Exit Sub

                                    ' A number cell holding only spaces passes the emptiness check
                                    ' above, but is empty after trimming and is not inserted.
                                    If Trim(strZnr) <> "" Then
                                        insert_zylinder(strZnr, strZname, iSanzahl, strZart, strZSystem, strZlaenge)
                                    End If
                                End If

                            End If

                            ' For each cylinder row, key columns are read from column 11 until the
                            ' first column with an empty row 8 (key number). Row 2 holds Mehrfach,
                            ' row 3 the type, row 4 the lost count, row 6 the count and row 7 the
                            ' name, and cell (row, column) marks the assignment.
                            For y = 11 To 1000
                                If Exl.ActiveSheet.Cells(8, y).value = "" Then
                                    Exit For
                                End If
                                ' Uses the same per-column reset as for cylinders, but here both
                                ' "Alle" and "Keine" skip the dialog for later empty counts.
                                If strSverloren = "Ja" Or strSverloren = "Nein" Then
                                    strSverloren = ""
                                ElseIf strSverloren = "Alle" Then
                                    strSverloren = "Alle"
                                End If
                                ' An empty or 0 count opens the dialog; "Alle" uses 1 and "Keine"
                                ' uses 0 without asking.
                                If Exl.ActiveSheet.Cells(6, y).value = 0 OrElse Exl.ActiveSheet.Cells(6, y).value.ToString = String.Empty Then
                                    If strSverloren = "Alle" Then
                                        iSverloren = 1
                                    ElseIf strSverloren = "Keine" Then
                                        iSverloren = 0
                                    Else
                                        Dim Frm As Form
                                        Frm = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Schlüssel darf nicht 0 sein!")
                                        Dim hIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
                                        Frm.Icon = Icon.FromHandle(hIcon)
                                        Frm.StartPosition = FormStartPosition.CenterParent
                                        Frm.Text = "Anzahl ändern..."
                                        Frm.ShowDialog(Me)
                                        Frm.Dispose()
                                        DestroyIcon(hIcon)
                                        If Frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                                            strSverloren = "Ja"
                                            iSverloren = 1
                                        ElseIf Frm.DialogResult = Windows.Forms.DialogResult.OK Then
                                            strSverloren = "Alle"
                                            iSverloren = 1
                                        ElseIf Frm.DialogResult = Windows.Forms.DialogResult.No Then
                                            strSverloren = "Nein"
                                            iSverloren = 0
                                        ElseIf Frm.DialogResult = Windows.Forms.DialogResult.Ignore Then
                                            strSverloren = "Keine"
                                            iSverloren = 0
                                        ElseIf Frm.DialogResult = Windows.Forms.DialogResult.Abort Then
                                            MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.Information)
                                            Exit Sub
                                        End If

                                    End If
                                Else
                                    ' A filled count marks the key as "Ja" unless "Alle" or "Keine" is in
                                    ' force; it is written below either way.
                                    If strSverloren <> "Alle" And strSverloren <> "Keine" Then strSverloren = "Ja"
                                    ' For example, a count cell of 3 under "Keine" sets iSverloren
                                    ' to 3, and because it is non-zero the key is still written
                                    ' below.
                                    iSverloren = Exl.ActiveSheet.Cells(6, y).value
                                End If

                                ' The key number is read before the write decision because the
                                ' assignment delete below uses it, even for keys that are not
                                ' written.
                                strSnr = Trim(Exl.ActiveSheet.Cells(8, y).value)
                                ' The key is written under "Ja" or "Alle", or under "Keine" with a
                                ' filled count. "Nein", "Keine" with 0, or a dialog result outside
                                ' the five handled cases leave the key row untouched.
                                If strSverloren = "Ja" Or strSverloren = "Alle" Or (strSverloren = "Keine" And iSverloren <> 0) Then


                                    strSnr = Trim(Exl.ActiveSheet.Cells(8, y).value)
                                    strSname = Exl.ActiveSheet.Cells(7, y).value
                                    If strSname = "" Then strSname = "_"
                                    strSart = Exl.ActiveSheet.Cells(3, y).value
                                    strSmehrfach = Exl.ActiveSheet.Cells(2, y).value

                                    ' An empty lost-count cell counts as 0 lost keys.
                                    If Exl.ActiveSheet.Cells(4, y).value <> "" Then
                                        iB = CInt(Exl.ActiveSheet.Cells(4, y).value)
                                    Else
                                        iB = 0
                                    End If

                                    ' For example, a count of 3 with 4 lost stops the import with
                                    ' a message naming the key, while 3 lost of 3 passes.
                                    If iB > iSverloren Then

                                        MsgBox("Anzahl der Verlorenen kann nicht größer als deren Anzahl sein('" & strSnr & "')!", MsgBoxStyle.Exclamation)
                                        Exit Sub
                                    End If

                                    If Not SmMain.sonderzeichen(strSnr, "Schlüsselnummer") Then Exit Sub
                                    If Not SmMain.sonderzeichen(strSname, "Schlüsselname") Then Exit Sub
                                    If Not SmMain.sonderzeichen(strSart, "Art") Then Exit Sub
                                    If Not SmMain.sonderzeichen(strSmehrfach, "Mehrfach") Then Exit Sub

                                    abfrage_schluessel_lookupWerte(Trim(strSart), Trim(strSmehrfach))

                                    Dim myds As System.Data.DataTable = m_ds.RunQuery("select schluessel_nr from t_schlm_schluessel where schluessel_nr='" & SqlText(strSnr) & "' and anlagen_id=" & m_SAId)
                                    ' Mehrfach must be "Ja" or "Nein" in any letter case, or
                                    ' empty; any other value ends the import, and only keys being
                                    ' written are checked.
                                    If UCase(strSmehrfach) = "JA" Or UCase(strSmehrfach) = "NEIN" Or strSmehrfach = "" Then
                                        If myds.Rows.Count > 0 Then
                                            ' Update only when this key does not already hold
                                            ' exactly these values.
                                            Dim myds3 As DataTable = m_ds.RunQuery("select schluessel_nr from t_schlm_schluessel where schl_anzahl=" & iSverloren & " and art='" & SqlText(strSart) & "' and schluessel_nr='" & SqlText(strSnr) & "' and mehrfach='" & SqlText(strSmehrfach) & "' and schl_name='" & SqlText(strSname) & "' and schl_verlust=" & iB & " and anlagen_id=" & m_SAId)
                                            If myds3.Rows.Count = 0 Then
                                                Dim sqlstring As String = "update t_schlm_schluessel set schl_anzahl=" & iSverloren & ", art='" & SqlText(strSart) & "', mehrfach='" & SqlText(strSmehrfach) & "',schl_name='" & SqlText(strSname) & "',schl_verlust=" & iB & " where schluessel_nr ='" & SqlText(strSnr) & "' and anlagen_id=" & m_SAId
                                                oledbcommand.CommandText = sqlstring
                                                oledbcommand.ExecuteNonQuery()
                                            End If
                                        Else
                                            ' A new key number is inserted through
                                            ' insert_schluessel with its count, the system id
                                            ' m_SAId and m_HerstellerId.
                                            insert_schluessel(strSnr, strSname, iSverloren, m_SAId, m_HerstellerId)
                                        End If
                                    Else
                                        MsgBox("Mehrfach muss Ja oder Nein sein('" & strSnr & "')!", MsgBoxStyle.Exclamation)
                                        Exit Sub
                                    End If

                                End If

                                ' The assignment of this key to this cylinder is removed for every
                                ' key column, written or not, so the sheet replaces it: without an
                                ' X the pair ends up unassigned.
                                Dim sqlstring5 As String = "delete from t_schlm_zuweisung_zylinder where schluessel_nr='" & SqlText(strSnr) & "' and zylinder_nr='" & SqlText(strZnr) & "' and anlagen_id=" & m_SAId
                                oledbcommand.CommandText = sqlstring5
                                oledbcommand.ExecuteNonQuery()

                                ' Only "X" or "x" re-creates the assignment.
                                If Exl.ActiveSheet.Cells(i, y).value = "X" Or Exl.ActiveSheet.Cells(i, y).value = "x" Then
                                    insert_Zuweisung(strSnr, strZnr)
                                End If


                            Next
                        Next
                        ' Reached only when both loops run to their end.
                        oledbcommand.Dispose()
                        oledbcommand = Nothing
                        MsgBox("Import war erfolgreich.", MsgBoxStyle.Information)

                        ' The workbook is closed with SaveChanges before Excel quits and the
                        ' reference is dropped.
                        Exl.ActiveWorkbook.Close(SaveChanges:=True)
                        Exl.Quit()
                        Exl = Nothing
                        m_ds.CloseConnection()

                    Else
                        MsgBox("Bitte wählen Sie ein Arbeitsblatt aus!", MsgBoxStyle.Exclamation)
                    End If
                Else
                    MsgBox("Bitte wählen sie ein File aus!", MsgBoxStyle.Information)
                End If

            Catch ex As Exception
                ' On any error Excel is shut down here, closing the workbook without the explicit
                ' save argument used on success.
                MsgBox("Fehler beim Schließplanimport", MsgBoxStyle.Critical)
                If Exl IsNot Nothing Then
                    If Exl.ActiveWorkbook IsNot Nothing Then Exl.ActiveWorkbook.Close()
                    Exl.Quit()
                End If
                Exl = Nothing
            Finally
                ' Runs on every exit path, including each Exit Sub inside the loops, so the
                ' connection is closed and ImpExcelSchliessen runs there too.
                If m_ds IsNot Nothing Then m_ds.CloseConnection()
                ImpExcelSchliessen()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so text can sit inside a '...' SQL literal; for example, d'Art
    ''' becomes d''Art. Numeric values in the queries above are concatenated without it.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function


End Class
