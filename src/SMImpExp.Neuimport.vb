' Rebuilds all locking-plan data of the current system (m_SAId) from one Excel worksheet when the
' import link is clicked, after the user confirms that the existing data will be deleted. The
' handler starts Excel over COM into the shared Exl field, opens a transaction on m_ds, clears the
' system, and then walks the data rows: column 10 holds a cylinder number, column 3 its count, and
' columns 11 onward hold an X where a key is assigned to that cylinder. Key columns carry their
' own header rows (2 Mehrfach, 3 type, 4 lost count, 6 count, 7 name, 8 number) and are read while
' the first data row is processed. Zero counts are settled through a Yes/All/No/None/Abort dialog
' whose answer can carry over to later rows or columns. For each cylinder and key the lookup
' helper runs before the insert, and every assignment is inserted after the key and cylinder it
' joins, all inside the one transaction.
Partial Public Class SMImpExp
    Inherits Form

    ''' <summary>
    ''' Frees the native icon handle that GetHicon creates for each count dialog; Icon.FromHandle
    ''' does not take ownership of that handle, so without this call every dialog would leave one
    ''' handle behind.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function


    ''' <summary>
    ''' Both scans stop at the first empty cell, column 10 for rows and row 8 for key columns, so a
    ''' gap in either hides everything after it.
    ''' </summary>
    Private Sub Llimport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Dim answer As MsgBoxResult
        Dim command As System.Data.Common.DbCommand
        ' Count of the key column being handled; it is set from row 6 or from the dialog only
        ' while row 9 is processed, and then copied into verloren_sp.
        Dim verloren As Integer
        ' Per-column key counts indexed by column number; the upper bound 150 matches the last
        ' scanned column, and columns never reached keep 0.
        Dim verloren_sp(150) As Integer
        ' Cylinder count of the current row; it gates both the cylinder insert and the assignment
        ' inserts of that row.
        Dim anzahl As Integer

        ' Only an explicit No cancels; any other result goes on with the import.
        answer = AskImport("Wollen Sie wirklich einen Neuimport dürchführen?" & Chr(13) & Chr(10) & _
                    "Alle bereits vorhandenen Daten dieser Anlage werden gelöscht!")

        If answer = MsgBoxResult.No Then
            Exit Sub
        End If

        Try

            If Trim(tbImport.Text <> "") Then

                m_ds.OpenConnection()

                command = m_ds.Connection.CreateCommand

                If cbExcelImport.SelectedItem IsNot Nothing Then

                    ' With an empty path, GetObject starts a new Excel instance instead of
                    ' attaching to a file.
                    Exl = GetObject("", "Excel.Application")

                    If Exl IsNot Nothing Then

                        ' Runs before any row is read, inside the transaction: an error or an abort
                        ' further down rolls back the deletion and the rows inserted so far.
                        m_ds.BeginTransaction()
                        delete_SA()

                        Exl.Workbooks.Open(tbImport.Text)

                        Exl.ActiveWorkbook.Sheets(cbExcelImport.SelectedItem).Select()

                        Dim Schluesselnummer As String = ""
                        Dim Schluesselname As String = ""
                        Dim Zylindernummer As String = ""
                        Dim Zylindername As String = ""

                        Dim Art_z As String = ""
                        Dim system_z As String = ""
                        Dim laenge As String = ""
                        Dim farbe As String = ""

                        Dim Art_s As String = ""
                        Dim Mehrfach_s As String = ""

                        ' weiter_z holds the answer for zero key counts and weiter_s the answer
                        ' for zero cylinder counts; the values used are Ja, Nein, Alle, Keine or
                        ' empty.
                        Dim weiter_z As String = "Ja"
                        Dim weiter_s As String = "Ja"

                        ' The combo text is converted to an Integer sheet index; text that is not
                        ' a number raises an exception and ends in the Catch block.
                        Dim intSheet As Integer = cbExcelImport.Text

                        Dim langeroww As Integer = CInt(Exl.ActiveWorkbook.Sheets(intSheet).UsedRange.Rows.Count)
                        Dim langerecoll As Integer = CInt(Exl.ActiveWorkbook.Sheets(intSheet).UsedRange.Columns.Count)

                        Dim pgrose As New FProgress
                        pgrose.Show()
                        pgrose.TopMost = True
                        pgrose.ProgressBar1.Value = 0
                        pgrose.ProgressBar1.Maximum = CInt(Exl.ActiveWorkbook.Sheets(intSheet).UsedRange.Rows.Count)
                        pgrose.ProgressBar1.Minimum = 0

                        ' Data rows start at row 9 because rows 2 to 8 of the key columns hold the
                        ' key headers; at most 992 rows are read.
                        For zeile As Integer = 9 To 1000

                            pgrose.ProgressBar1.Value += 1

                            ' Ja and Nein answer for one row only and are cleared here; Alle and
                            ' Keine carry over to the following rows.
                            If weiter_s = "Ja" Or weiter_s = "Nein" Then
                                weiter_s = ""
                            ElseIf weiter_s = "Alle" Then
                                weiter_s = "Alle"
                            End If

                            If Exl.ActiveSheet.Cells(zeile, 10).value = "" Then
                                Exit For
                            End If

                            Zylindernummer = Trim(Exl.ActiveSheet.Cells(zeile, 10).value)

                            ''ist die Nummer schon vorhanden?
                            Dim sel As String = "select zylinder_nr from t_schlm_zylinder where zylinder_nr='" & Replace(Zylindernummer, "'", "''") & "' and anlagen_Id=" & m_SAId

                            ' A cylinder already present for this system is not inserted again.
                            ' The key columns of that row are still processed, with this row's
                            ' count.
                            If m_ds.RunQuery(sel).Rows.Count <= 0 Then

                                Zylindername = CStr(Exl.ActiveSheet.Cells(zeile, 2).value)
                                If Zylindername = "" Then
                                    Zylindername = "_"
                                End If

                                ' Column 3 decides the count: a positive number is taken as is,
                                ' non-numeric text gives 0, and a zero or empty cell asks the user
                                ' unless Alle was chosen earlier. A negative number matches no
                                ' branch and keeps the count of the previous row. Example: 2 gives
                                ' anzahl 2; an empty cell after Alle gives 1.
                                If IsNumeric(Exl.ActiveSheet.Cells(zeile, 3).value) AndAlso Exl.ActiveSheet.Cells(zeile, 3).value > 0 Then
                                    anzahl = Exl.ActiveSheet.Cells(zeile, 3).value

                                ElseIf Not IsNumeric(Exl.ActiveSheet.Cells(zeile, 3).value) AndAlso CStr(Exl.ActiveSheet.Cells(zeile, 3).value) <> "" Then
                                    anzahl = 0

                                ElseIf Exl.ActiveSheet.Cells(zeile, 3).value = 0 Then

                                    If weiter_s = "Alle" Then

                                        anzahl = 1

                                    Else

                                        Dim dlgx As Form
                                        dlgx = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Zylinder darf nicht 0 sein!")
                                        Dim hIcon As IntPtr = My.Resources.PlugInIcon.GetHicon()
                                        dlgx.Icon = System.Drawing.Icon.FromHandle(hIcon)
                                        dlgx.StartPosition = FormStartPosition.CenterParent
                                        dlgx.Text = "Anzahl ändern..."
                                        dlgx.ShowDialog(Me)
                                        dlgx.Dispose()
                                        DestroyIcon(hIcon)

                                        ' Yes and OK set the count to 1, No and Ignore set it to
                                        ' 0; OK and Ignore store Alle or Keine for later rows, but
                                        ' only Alle lets a later zero count skip this dialog.
                                        If dlgx.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                                            weiter_s = "Ja"
                                            anzahl = 1

                                        ElseIf dlgx.DialogResult = System.Windows.Forms.DialogResult.OK Then
                                            weiter_s = "Alle"
                                            anzahl = 1

                                        ElseIf dlgx.DialogResult = System.Windows.Forms.DialogResult.No Then
                                            weiter_s = "Nein"
                                            anzahl = 0

                                        ElseIf dlgx.DialogResult = System.Windows.Forms.DialogResult.Ignore Then
                                            weiter_s = "Keine"
                                            anzahl = 0


                                        ElseIf dlgx.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                                            MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.Information)
                                            Exit Sub

                                        End If

                                    End If

                                End If

                                ' The cylinder block is skipped only when the answer is Nein or
                                ' Keine and the count is below 1; a text count with no such answer
                                ' still enters and then stops the import at the count check below.
                                If weiter_s = "Ja" Or weiter_s = "Alle" Or anzahl >= 1 Or weiter_s = "" Then

                                    Art_z = Exl.ActiveSheet.Cells(zeile, 6).value

                                    system_z = Exl.ActiveSheet.Cells(zeile, 7).value
                                    laenge = Exl.ActiveSheet.Cells(zeile, 8).value
                                    farbe = Exl.ActiveSheet.Cells(zeile, 9).value

                                    ' Each field goes to SmMain.sonderzeichen with its label; the
                                    ' first False ends the import, and AndAlso leaves the
                                    ' remaining fields unchecked.
                                    If SmMain.sonderzeichen(Zylindernummer, "Zylindernummer") _
                                            AndAlso SmMain.sonderzeichen(Zylindername, "Zylindername") _
                                            AndAlso SmMain.sonderzeichen(Art_z, "Art") _
                                            AndAlso SmMain.sonderzeichen(system_z, "System") _
                                            AndAlso SmMain.sonderzeichen(laenge, "Länge") _
                                            AndAlso SmMain.sonderzeichen(farbe, "Farbe") Then
                                    Else
                                        Exit Sub
                                    End If

                                    ' Only a count of at least 1 passes; a lower count ends the
                                    ' whole import rather than skipping the row.
                                    If IsNumeric(anzahl) And anzahl > 0 Then
                                    Else
                                        MsgBox("Zylinderanzahl muss eine Zahl und größer 0 sein!", MsgBoxStyle.Exclamation)
                                        Exit Sub
                                    End If


                                    ' farbe is passed only to this lookup call, not to
                                    ' insert_zylinder.
                                    abfrage_zylinder_lookupwerte(Trim(Art_z), Trim(system_z), Trim(laenge), Trim(farbe))

                                    ' Column 10 was not empty, so after Trim the number is empty
                                    ' only if that cell held nothing but spaces.
                                    If Trim(Zylindernummer) <> "" Then

                                        insert_zylinder(Zylindernummer, Zylindername, anzahl, Art_z, system_z, laenge)

                                    End If

                                End If

                            Else
                                ' For a cylinder already present, Val reads the count without
                                ' prompting: an empty cell gives 0 and blocks every assignment of
                                ' this row, while a cell holding 3 gives 3.
                                anzahl = Val(Exl.ActiveSheet.Cells(zeile, 3).value & "")
                            End If

                            ' Key columns run from 11 to 150, the upper bound of verloren_sp.
                            For spalte As Integer = 11 To 150
                                ' SCHLUESSEL EINFUEGEN

                                If Exl.ActiveSheet.Cells(8, spalte).value = "" Then
                                    Exit For
                                End If

                                ' Read on every row, because the assignment step below needs the
                                ' key number of this column.
                                Schluesselnummer = Trim(Exl.ActiveSheet.Cells(8, spalte).value)

                                ' Key headers are handled only on the first data row, so each key
                                ' is validated and inserted at most once.
                                If zeile = 9 Then

                                    ' As with cylinders, a one-column answer is cleared while Alle
                                    ' and Keine carry over to the next column.
                                    If weiter_z = "Ja" Or weiter_z = "Nein" Then
                                        weiter_z = ""
                                    ElseIf weiter_z = "Alle" Then
                                        weiter_z = "Alle"
                                    End If

                                    ' A zero or empty count in row 6 is settled by an earlier Alle
                                    ' (1) or Keine (0), or else by the dialog.
                                    If Exl.ActiveSheet.Cells(6, spalte).value = 0 Then

                                        If weiter_z = "Alle" Then

                                            verloren = 1

                                        ElseIf weiter_z = "Keine" Then

                                            verloren = 0

                                        Else

                                            Dim dlgx As Form
                                            dlgx = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Schlüssel darf nicht 0 sein!")
                                            Dim hIcon As IntPtr = My.Resources.PlugInIcon.GetHicon()
                                            dlgx.Icon = System.Drawing.Icon.FromHandle(hIcon)
                                            dlgx.StartPosition = FormStartPosition.CenterParent
                                            dlgx.Text = "Anzahl ändern..."
                                            dlgx.ShowDialog(Me)
                                            dlgx.Dispose()
                                            DestroyIcon(hIcon)

                                            If dlgx.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                                                weiter_z = "Ja"
                                                verloren = 1

                                            ElseIf dlgx.DialogResult = System.Windows.Forms.DialogResult.OK Then
                                                weiter_z = "Alle"
                                                verloren = 1

                                            ElseIf dlgx.DialogResult = System.Windows.Forms.DialogResult.No Then
                                                weiter_z = "Nein"
                                                verloren = 0

                                            ElseIf dlgx.DialogResult = System.Windows.Forms.DialogResult.Ignore Then
                                                weiter_z = "Keine"
                                                verloren = 0

                                            ElseIf dlgx.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                                                MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.Information)
                                                Exit Sub


                                            End If

                                        End If

                                    Else : weiter_z = "Ja"
                                        ' A non-zero count is taken as is and sets weiter_z to Ja,
                                        ' so an earlier Alle or Keine is cleared at the next
                                        ' column and a later zero count asks again. Example: row 6
                                        ' holds 3, so verloren becomes 3.
                                        verloren = Exl.ActiveSheet.Cells(6, spalte).value

                                    End If

                                    ' Only keys with a count, given or confirmed, are validated
                                    ' and inserted; keys answered with Nein or Keine keep verloren
                                    ' 0 and therefore get no assignments.
                                    If weiter_z = "Ja" Or weiter_z = "Alle" Then

                                        Dim erstellt As DataTable
                                        Dim sel_s As String = "select schluessel_nr from t_schlm_schluessel where schluessel_nr='" & Replace(Schluesselnummer, "'", "''") & "' and anlagen_id=" & m_SAId
                                        erstellt = m_ds.RunQuery(sel_s)

                                        ' Mehrfach_s holds the value read from row 2 for this
                                        ' key.
                                        Mehrfach_s = Exl.ActiveSheet.Cells(2, spalte).value
                                        ' Mehrfach is checked even when the key already exists;
                                        ' anything other than Ja or Nein in any letter case, or an
                                        ' empty cell, ends the import.
                                        If UCase(Mehrfach_s) = "JA" Or UCase(Mehrfach_s) = "NEIN" Or Mehrfach_s = "" Then

                                            ' An existing key number is not inserted again.
                                            If erstellt.Rows.Count <= 0 Then
                                                Schluesselname = Exl.ActiveSheet.Cells(7, spalte).value

                                                If Schluesselname = "" Then
                                                    Schluesselname = "_"
                                                End If

                                                Art_s = Exl.ActiveSheet.Cells(3, spalte).value

                                                Mehrfach_s = Exl.ActiveSheet.Cells(2, spalte).value

                                                Dim anzahl_verbraucht As Integer
                                                ' Row 4 gives the lost count, 0 when empty, and it
                                                ' may not exceed the key count. Example: row 6
                                                ' holding 2 and row 4 holding 3 ends the import with
                                                ' a message.
                                                If Exl.ActiveSheet.Cells(4, spalte).value <> "" Then
                                                    anzahl_verbraucht = Exl.ActiveSheet.Cells(4, spalte).value
                                                Else
                                                    anzahl_verbraucht = 0
                                                End If
                                                If anzahl_verbraucht > verloren Then
                                                    MsgBox("Anzahl der Verlorenen kann nicht größer als deren Anzahl sein('" & Schluesselnummer & "')!", MsgBoxStyle.Exclamation)
                                                    Exit Sub
                                                End If

                                                If SmMain.sonderzeichen(Schluesselnummer, "Schlüsselnummer") _
                                                        AndAlso SmMain.sonderzeichen(Schluesselname, "Schlüsselname") _
                                                        AndAlso SmMain.sonderzeichen(Art_s, "Art") _
                                                        AndAlso SmMain.sonderzeichen(Mehrfach_s, "Mehrfach") Then
                                                Else
                                                    Exit Sub
                                                End If

                                                ' Type and Mehrfach are passed only to this lookup
                                                ' call; insert_schluessel receives the count plus
                                                ' the system and manufacturer ids.
                                                abfrage_schluessel_lookupwerte(Trim(Art_s), Trim(Mehrfach_s))

                                                insert_schluessel(Schluesselnummer, Schluesselname, verloren, m_SAId, m_HerstellerId)

                                            End If
                                        Else
                                            MsgBox("Mehrfach muss Ja oder Nein sein('" & Schluesselnummer & "')!", MsgBoxStyle.Exclamation)
                                            Exit Sub

                                        End If

                                    End If

                                End If

                                ' insert the assignment
                                If zeile = 9 Then verloren_sp(spalte) = verloren
                                ' An assignment needs a key count of at least 1 recorded on row 9
                                ' and a row count of at least 1. Example: column 12 has count 2,
                                ' row 10 has anzahl 1 and holds x, so the key of column 12 is
                                ' assigned to the cylinder of row 10.
                                If (verloren_sp(spalte) >= 1 And anzahl >= 1) Then
                                    If Exl.ActiveSheet.Cells(zeile, spalte).value = "X" Or Exl.ActiveSheet.Cells(zeile, spalte).value = "x" Then

                                        If Schluesselnummer <> "" And Zylindernummer <> "" Then

                                            insert_zuweisung(Schluesselnummer, Zylindernummer)

                                        End If

                                    End If

                                End If

                            Next spalte

                        Next zeile
                        ' Committed only after every row and column has been processed.
                        m_ds.CommitTransaction()

                        command.Dispose()
                        command = Nothing
                        m_ds.CloseConnection()

                        MsgBox("Import war erfolgreich.", MsgBoxStyle.Information)

                        ' On success the workbook is closed with its changes saved before Excel is
                        ' quit.
                        Exl.ActiveWorkbook.Close(SaveChanges:=True)
                        Exl.Quit()
                        Exl = Nothing

                    End If

                Else
                    MsgBox("Bitte wählen Sie ein Arbeitsblatt aus!", MsgBoxStyle.Exclamation)

                End If
            Else

                MsgBox("Bitte wählen sie ein File aus!", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            ' On any exception Excel is closed here, and the Finally block then handles the
            ' transaction and the connection.
            MsgBox("Fehler beim Schließplanimport", MsgBoxStyle.Critical)

            If Exl IsNot Nothing Then
                If Exl.ActiveWorkbook IsNot Nothing Then
                    Exl.ActiveWorkbook.Close()
                End If
                Exl.Quit()
                Exl = Nothing
            End If

        Finally
            ' Also runs after each Exit Sub inside the Try block, so every abort path rolls back,
            ' closes the connection and Excel.
            m_ds.RollbackTransaction()
            If m_ds IsNot Nothing Then
                m_ds.CloseConnection()
            End If
            ImpExcelSchliessen()
        End Try

    End Sub


End Class
