' Imports a lock plan from the Excel sheets checked in a list into the current plan. After the
' user confirms, the plan's existing data is deleted. Each checked sheet is then read into one
' array, and its cylinder rows are walked to insert cylinders, keys taken from the header columns,
' and cylinder-key assignments marked with "X". All writes run in one transaction on m_ds, and the
' shared Exl field holds the Excel instance for the whole import. Zero key counts are resolved
' once per sheet, during the first cylinder row, through a dialog whose choice can carry over to
' later columns.
Imports TORTERIO.XMLStructure
Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form

    Private Sub lblEVVASonder_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEVVASonder.LinkClicked
        ' Only a No from AskImport cancels. Every other result starts the import.
        If AskImport("Wollen Sie wirklich einen EVVA Import dürchführen?" _
                + vbCrLf + "Alle bereits vorhandenen Daten dieser Anlage werden gelöscht!") _
                <> MsgBoxResult.No Then 'frage

            ' Every way out of this Try passes through Finally, which calls RollbackTransaction,
            ' runs ImpExcelSchliessen and closes the connection. That includes Exit Sub after a
            ' failed character check or a user abort.
            Try
                Dim Blatt As Integer
                If Trim(tbEvvSonder.Text <> "") Then

                    'Excel öffnen
                    Exl = GetObject("", "Excel.Application")
                    If Not Exl Is Nothing Then
                        m_ds.OpenConnection()
                        Dim command As System.Data.Common.DbCommand
                        command = m_ds.Connection.CreateCommand()

                        ' All data of this plan is cleared before any sheet is read, inside the
                        ' transaction: an abort or error later rolls the plan back.
                        m_ds.BeginTransaction()
                        delete_SA()

                        For Each Blatt2 As String In CheckedListBox1.CheckedItems

                            ' Checked items are expected as "Blatt" plus a number, and removing
                            ' the prefix leaves the sheet index. For example, "Blatt3" becomes "3"
                            ' and is implicitly converted to the Integer 3. Text that does not
                            ' convert raises an exception and ends in the Catch.
                            Blatt = Blatt2.Replace("Blatt", "")

                            'File öffnen
                            Exl.Workbooks.Open(tbEvvSonder.Text)
                            'Übersicht-Teil
                            Exl.ActiveWorkbook.Sheets(Blatt).Select()

                            Dim NrA As String = ""
                            Dim NrS As String = ""
                            Dim NameA As String = ""
                            Dim NameS As String = ""
                            Dim AnzahlZ As Integer
                            Dim ZylT As String = ""
                            Dim Farbe As String = ""
                            Dim MehrfachS As String = "Ja"
                            Dim MehrfachSNeu As String = "Ja"
                            Dim ZahlA As Integer
                            Dim Anz As Integer
                            Dim Sheet As Object
                            Dim SheetText As Object
                            Dim Fortschritt As FProgress
                            ZahlA = 5 'Nummer der ersten Zeile für Zylinder
                            Dim ErsteZeile As Boolean = True
                            Dim Reihen As Integer
                            Dim Spalten As Integer

                            'Datentabelle==========================================================
                            Sheet = Exl.ActiveWorkbook.Sheets(Blatt)
                            'durchzählen und Progressbar einblenden
                            Reihen = Exl.ActiveWorkbook.Sheets(Blatt).UsedRange.Rows.Count 'gibt die Anzahl der verwendeten Zeilen aus
                            'gibt die Anzahl der verwendeten Spalten aus
                            Spalten = Exl.ActiveWorkbook.Sheets(Blatt).UsedRange.Columns.Count
                            ' Reading the whole used range with one Value call gives a 1-based
                            ' two-dimensional array, so SheetText(row, col) matches Excel's row
                            ' and column numbers. In it, rows 2, 3 and 4 hold each key's name,
                            ' count and number from column 8 on. From row 5 on, each row is a
                            ' cylinder with its name in column 1, number in column 2, count in
                            ' column 3 and type in column 4.
                            SheetText = Sheet.Range(Sheet.Cells(1, 1), Sheet.Cells(Reihen, Spalten)).Value
                            ' Has Spalten + 1 elements (indices 0 to Spalten), so AnzahlS(I) is
                            ' valid for every key column I. It keeps the key count decided for
                            ' each column during the first cylinder row.
                            Dim AnzahlS As Integer() = New Integer(Spalten) {}

                            Fortschritt = New FProgress() 'dialog
                            Fortschritt.Show()
                            Fortschritt.TopMost = True
                            Fortschritt.ProgressBar1.Maximum = Exl.ActiveWorkbook.Sheets(Blatt).UsedRange.Rows.Count
                            Fortschritt.ProgressBar1.Minimum = 0
                            For row = ZahlA To Reihen

                                Fortschritt.ProgressBar1.Value = Fortschritt.ProgressBar1.Value + 1
                                Fortschritt.Refresh()

                                If MehrfachS = "Ja" Or MehrfachS = "Nein" Then
                                    MehrfachS = ""
                                ElseIf MehrfachS = "Alle" Then
                                    MehrfachS = "Alle"
                                End If

                                ' The sheet ends at the first row whose columns 1 and 2 are both
                                ' empty. Later rows are not read even if they hold data.
                                If (SheetText(row, 1) & "" = "" And SheetText(row, 2) & "" = "") Then
                                    Exit For
                                End If
                                NrA = Trim(SheetText(row, 2))
                                ' A row with an empty number in column 2 is skipped completely: no
                                ' cylinder and no assignments are written. ErsteZeile also stays
                                ' True, so the next numbered row still acts as the first row.
                                If Trim(NrA) <> "" Then
                                    'wenn Zylinder schon vorhanden, dann nicht neu anlegen
                                    Dim sqlstr As String = "select zylinder_nr from t_schlm_zylinder where zylinder_nr='" & Replace(NrA, "'", "''") & "' and anlagen_Id=" & m_SAId
                                    Dim tmpDT_exist As DataTable = m_ds.RunQuery(sqlstr)
                                    ' An existing cylinder is not inserted again. The key loop
                                    ' below still runs for this row, so its "X" assignments are
                                    ' still written.
                                    If tmpDT_exist.Rows.Count > 0 Then
                                        WriteToProgressbar(Fortschritt, "Zylinder " & NrA & " ist bereits vorhanden.")
                                    Else
                                        NameA = Trim(SheetText(row, 1) & "")
                                        If NameA = "" Then
                                            NameA = "_"
                                        End If

                                        ' Count from column 3. A cell holding 3 gives Anz 3, and
                                        ' an empty or text cell gives Val 0, so Anz is 0.
                                        If (IsNumeric(SheetText(row, 3)) AndAlso SheetText(row, 3) > 0) Then
                                            Anz = SheetText(row, 3)
                                        ElseIf Val(SheetText(row, 3) & "") = 0 Or MehrfachS = "Keine" Then
                                            Anz = 0
                                        End If

                                        If MehrfachS = "Ja" Or MehrfachS = "Alle" Or Anz >= 1 Or MehrfachS = "" Then
                                            ZylT = SheetText(row, 4)
                                            ' Whenever the cell is not Nothing, Anz is set again
                                            ' to Val of the cell, so a cell holding 3 still yields
                                            ' 3.
                                            If SheetText(row, 3) Is Nothing = False Then
                                                Anz = Val(SheetText(row, 3) & "")
                                            End If

                                            'Sonderzeichen prüfen
                                            If SmMain.sonderzeichen(NrA, "Zylindernummer") = False Then
                                                WriteToProgressbar(Fortschritt, "Zylinder " & NrA & " ist keine Zahl")
                                                Exit Sub
                                            End If
                                            If SmMain.sonderzeichen(NameA, "Zylindername") = False Then
                                                WriteToProgressbar(Fortschritt, "Zylinder " & NrA & " ist keine Zahl")
                                                Exit Sub
                                            End If
                                            If SmMain.sonderzeichen(ZylT, "Art") = False Then
                                                WriteToProgressbar(Fortschritt, "Zylinder " & NrA & " ist keine Zahl")
                                                Exit Sub
                                            End If
                                            ' Only the trimmed type from column 4 is passed. The
                                            ' empty strings make the helper skip the system,
                                            ' length and color lookups, and Farbe stays "" for the
                                            ' insert below.
                                            abfrage_zylinder_lookupwerte(Trim(ZylT), "", "", "")
                                            'Zylinder eingeben
                                            insert_zylinder(NrA, NameA, Anz, ZylT, Farbe, "")
                                        End If
                                    End If


                                    ' Key columns start at column 8. The loop stops at the first
                                    ' column whose row-3 count cell is Nothing or an empty string,
                                    ' or after the last used column.
                                    For I = 8 To Spalten
                                        If SheetText(3, I) Is Nothing = False Then
                                            If SheetText(3, I).ToString() = "" Then
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If

                                        AnzahlZ = 0
                                        ' The key number is read again for every cylinder row, not
                                        ' only the first, because the assignment at the end of the
                                        ' loop needs it.
                                        NrS = SheetText(4, I)
                                        NrS = Trim(NrS)
                                        AnzahlZ = SheetText(3, I)


                                        'Übersicht-Teil
                                        If ErsteZeile Then
                                            ' "Ja" and "Nein" hold for one column only and are
                                            ' cleared before the next one. "Alle" and "Keine"
                                            ' persist for the rest of this sheet, so the dialog is
                                            ' not shown again for later zero-count columns.
                                            If MehrfachSNeu = "Ja" Or MehrfachSNeu = "Nein" Then
                                                MehrfachSNeu = ""
                                            ElseIf MehrfachSNeu = "Alle" Then
                                                MehrfachSNeu = "Alle"
                                            End If

                                            ' For example, a count cell of "0" or blanks enters
                                            ' this branch. A cell of "2" goes to the Else, which
                                            ' sets "Ja" with AnzahlZ 2.
                                            If SheetText(3, I) = "0" OrElse MehrfachSNeu = "Keine" OrElse (Trim(SheetText(3, I))).Length = 0 Then

                                                WriteToProgressbar(Fortschritt, "Schlüssel " & NrS & " Anzahl ist 0")

                                                ' Under the kept "Keine" choice, a non-blank count
                                                ' such as "0" is taken as it stands.
                                                If MehrfachSNeu = "Keine" AndAlso Trim(SheetText(3, I)) <> "" Then
                                                    AnzahlZ = SheetText(3, I)
                                                End If

                                                If MehrfachSNeu = "Alle" Then
                                                    AnzahlZ = 1
                                                ElseIf MehrfachSNeu = "Keine" Then
                                                ElseIf MehrfachSNeu = "Keine" And AnzahlZ = 0 Then
                                                ElseIf MehrfachSNeu = "Keine" And AnzahlZ >= 1 Then
                                                Else
                                                    ' The button results map as follows. Yes sets count
                                                    ' 1 for this column, and OK sets count 1 for this
                                                    ' and later zero columns. No sets 0 for this column,
                                                    ' and Ignore keeps 0 for this and later zero
                                                    ' columns. Abort leaves the handler, so Finally
                                                    ' rolls the import back.
                                                    Dim mKey As Form = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Schlüssel darf nicht 0 sein!")
                                                    mKey.TopMost = True
                                                    ' GetHicon creates an unmanaged icon handle that
                                                    ' Icon.FromHandle does not take ownership of.
                                                    ' DestroyIcon after the dialog closes therefore
                                                    ' releases it.
                                                    Dim hIcon As IntPtr = My.Resources.PlugInIcon.GetHicon()
                                                    mKey.Icon = System.Drawing.Icon.FromHandle(hIcon)
                                                    mKey.StartPosition = FormStartPosition.CenterParent
                                                    mKey.Text = "Anzahl ändern..."
                                                    mKey.ShowDialog(Me)
                                                    mKey.Dispose()
                                                    DestroyIcon(hIcon)
                                                    If mKey.DialogResult = DialogResult.Yes Then
                                                        'Return-Werte hier, nicht in der MsgBox!!!
                                                        MehrfachSNeu = "Ja"
                                                        AnzahlZ = 1
                                                    ElseIf mKey.DialogResult = DialogResult.OK Then
                                                        'Return-Werte hier, nicht in der MsgBox!!!
                                                        MehrfachSNeu = "Alle"
                                                        AnzahlZ = 1
                                                    ElseIf mKey.DialogResult = DialogResult.No Then
                                                        MehrfachSNeu = "Nein"
                                                        AnzahlZ = 0
                                                    ElseIf mKey.DialogResult = DialogResult.Ignore Then
                                                        MehrfachSNeu = "Keine"
                                                        AnzahlZ = 0
                                                    ElseIf mKey.DialogResult = DialogResult.Abort Then
                                                        MsgBox("Abbruch durch Benutzer!", vbInformation)
                                                        Exit Sub
                                                    End If
                                                End If
                                            Else
                                                MehrfachSNeu = "Ja"
                                                AnzahlZ = SheetText(3, I)
                                            End If

                                            ' For example, choosing No gives "Nein" with AnzahlZ
                                            ' 0, so no key is created. Choosing OK gives "Alle"
                                            ' with AnzahlZ 1, so the key is created with count 1.
                                            If MehrfachSNeu = "Ja" Or MehrfachSNeu = "Alle" Or AnzahlZ >= 1 Then 'dann anlegen

                                                'wenn Schluessel schon vorhanden, dann nicht anlegen.
                                                Dim sqlstrS As String = "select schluessel_nr from t_schlm_schluessel where schluessel_nr='" & Replace(NrS, "'", "''") & "' and anlagen_id=" & m_SAId
                                                Dim tmpDTS_exist As DataTable = m_ds.RunQuery(sqlstrS)
                                                ' An existing key is not inserted again, but its
                                                ' count is still stored in AnzahlS, so assignments
                                                ' to it are still written.
                                                If tmpDTS_exist.Rows.Count > 0 Then
                                                    WriteToProgressbar(Fortschritt, "Schlüssel " & NrS & " bereits vorhanden")
                                                Else
                                                    NameS = SheetText(2, I)
                                                    NameS = Trim(NameS)
                                                    If NameS = "" Then
                                                        NameS = "_"
                                                    End If
                                                    ' The key is created only when row 4 holds a number,
                                                    ' and only when the resolved count is above 0.
                                                    If Trim(SheetText(4, I)) <> "" Then 'nur anlegen wenn Nr. vergeben ist
                                                        'Sonderzeichen prüfen
                                                        If SmMain.sonderzeichen(NrS, "Schlüsselnummer") = False Then 'Sonderzeichen prüfen
                                                            ' A failed character check on a key leaves without a
                                                            ' progress message, and Finally rolls back the whole
                                                            ' import.
                                                            Exit Sub
                                                        End If
                                                        If SmMain.sonderzeichen(NameS, "Schlüsselname") = False Then 'Sonderzeichen prüfen
                                                            Exit Sub
                                                        End If

                                                        If IsNumeric(AnzahlZ) And AnzahlZ > 0 Then 'anlegen nur wenn ANz >0
                                                            insert_schluessel(NrS, NameS, AnzahlZ, m_SAId, m_HerstellerId)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            ' Stores this column's resolved count so that later
                                            ' cylinder rows reuse it without asking again.
                                            AnzahlS(I) = AnzahlZ
                                        Else
                                            AnzahlZ = AnzahlS(I)
                                        End If

                                        'Abgleich Sheet(2)=Zylindersheet
                                        If AnzahlZ >= 1 Then
                                            ' An assignment is written only for a column with a
                                            ' count of 1 or more and a cell that is exactly "X" or
                                            ' "x". Any other mark in the cell is ignored.
                                            If SheetText(row, I) = "X" Or SheetText(row, I) = "x" Then
                                                'Zuweisung eingeben
                                                insert_zuweisung(NrS, NrA)
                                            End If
                                        End If
                                    Next
                                    ErsteZeile = False
                                End If
                            Next
                        Next

                        ' Reached only after every checked sheet has been processed. The
                        ' connection is closed, success is reported, and then the workbook is
                        ' closed with its changes saved.
                        m_ds.CommitTransaction()
                        command.Dispose()
                        command = Nothing
                        m_ds.CloseConnection()
                        MsgBox("Import war erfolgreich.", vbInformation)
                        Exl.ActiveWorkbook.Close(SaveChanges:=True)
                        Exl.Quit()
                        Exl = Nothing
                    End If
                Else
                    MsgBox("Bitte wählen sie ein File aus!", vbInformation)
                End If
            Catch ex As Exception
                ' On any exception the workbook is closed (if one is active) and Excel is quit.
                ' Finally then still calls ImpExcelSchliessen and closes the connection.
                MsgBox("Fehler beim Schließplanimport", vbCritical)
                If Not Exl Is Nothing Then
                    If Not Exl.ActiveWorkbook Is Nothing Then
                        Exl.ActiveWorkbook.Close()
                    End If
                    Exl.Quit()
                End If
                Exl = Nothing
            Finally
                m_ds.RollbackTransaction()
                ImpExcelSchliessen()
                If m_ds Is Nothing = False Then
                    m_ds.CloseConnection()
                End If
            End Try

        End If
    End Sub

    Private Function gibtEsLookupWert(ByVal lookupwert As String, ByVal lookuptyp As String) As Boolean
        Dim v As String
        'lookupwert schreiben wenn nicht schon vorhanden
        Try
            ' Looks for a lookup row with this type and short value. If none exists, a row is
            ' inserted that uses the value as both short and long text. Single quotes are doubled
            ' so values containing them stay inside the SQL literals.
            v = "select * from t_schlm_lookup where type='" & Replace(lookuptyp, "'", "''") & "' and short='" & Replace(lookupwert, "'", "''") & "'"
            If m_ds.RunQuery(v).Rows.Count = 0 Then ' Create, weil nicht vorhanden
                v = "insert into t_schlm_lookup(type,short,long) values('" & Replace(lookuptyp, "'", "''") & "','" & Replace(lookupwert, "'", "''") & "','" & Replace(lookupwert, "'", "''") & "')"
                m_ds.ExcecuteNonQuery(v)
            End If
        Catch ex As Exception
            ' Errors are shown with the exception text, and False is returned. Callers in this
            ' file ignore the result, so the import continues.
            MsgBox("eintrag des Lookupwertes fehlgeschlagen" & ex.Message, MsgBoxStyle.Critical)
            Return False

        End Try
    End Function
    ''' <summary>
    ''' Maps each non-empty argument to its own lookup type. An empty argument is skipped and
    ''' creates no lookup entry.
    ''' </summary>
    Private Sub abfrage_zylinder_lookupwerte(ByVal zylArt As String, ByVal zylSystem As String, ByVal zylLaenge As String, ByVal zylFarbe As String)
        'zuerst schauen ob die lookupwerte schon vorhanden sind im lookup, wenns keinen werte gibt oder es null ist macht er nix
        'nur wenns nicht null ist wird der wder vorhandne gelesen oder neu eingetagen.
        If zylArt <> "" Then
            gibtEsLookupWert(zylArt, "REG_1_zylinderart")
        End If
        If zylSystem <> "" Then
            gibtEsLookupWert(zylSystem, "REG_1_zylindersystem")
        End If
        If zylLaenge <> "" Then
            gibtEsLookupWert(zylLaenge, "REG_1_zylinderlaenge")
        End If

        If zylFarbe <> "" Then
            gibtEsLookupWert(zylFarbe, "REG_1_zylinderfarbe")
        End If

    End Sub

    Private Sub abfrage_schluessel_lookupwerte(ByVal keyArt As String, ByVal keyMehrfach As String)
        'zuerst schauen ob die lookupwerte schon vorhanden sind im lookup, wenns keinen werte gibt oder es null ist macht er nix
        'nur wenns nicht null ist wird der wder vorhandne gelesen oder neu eingetagen.
        If keyArt <> "" Then
            ' Only a non-empty key type is checked or added, under the type REG_1_schluesselart.
            gibtEsLookupWert(keyArt, "REG_1_schluesselart")
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Setting DialogResult to OK before closing lets a caller that opened this form with
        ' ShowDialog receive OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


End Class
