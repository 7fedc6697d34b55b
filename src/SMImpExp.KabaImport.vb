' Imports a locking plan from an Excel workbook into the current locking system (m_SAId) and
' replaces that system's existing cylinders, keys and assignments. The link handler first deletes
' the old data. It then walks each worksheet ticked in CheckedListBox1: every data row becomes a
' cylinder, the header columns become keys on the first data row, and each X in a row/column cell
' becomes an assignment. All database work runs in one m_ds transaction, committed only after
' every selected sheet is done. Zero counts are settled through a four-way dialog whose Alle/Keine
' answers hold for the rest of the sheet.
Imports System.IO
Imports System.Data

Imports TORTERIO.XMLStructure

Imports TORTERIO.Common.Controls
Imports OfficeOpenXml

Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sheet layout used below: data rows start at row 9. In each row, column 7 holds the cylinder
    ''' number, column 2 its name, column 3 its count, column 5 its type and column 6 its type id.
    ''' Key columns start at column 8, where row 8 holds the key number, row 5 its name and row 4
    ''' its count.
    ''' </summary>
    Private Sub llbKabaImport_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbKabaImport.LinkClicked
        ' Any answer other than No, including a cancel-style result, goes ahead with the import.
        If AskImport("Wollen Sie wirklich einen Kaba Import dürchführen?" & vbCrLf & "Alle bereits vorhandenen Daten dieser Anlage werden gelöscht!") <> MsgBoxResult.No Then
            Try


                If Trim(tbKabaImport.Text <> "") Then
                    Dim ProgressBar As New FProgress
                    ProgressBar.Show()
                    ProgressBar.TopMost = True

                    ' The deletion and every insert below share this transaction, so nothing is
                    ' committed unless the whole run reaches CommitTransaction.
                    m_ds.BeginTransaction()

                    ' alte Anlagedaten löschen
                    Me.delete_SA()
                    WriteToProgressbar(ProgressBar, "Daten zur Schließanlage wurden gelöscht")



                    ' The workbook is opened from the path typed in tbKabaImport and is disposed
                    ' at End Using, even when an early Exit Sub leaves the handler.
                    Using xlPackage As New ExcelPackage(New IO.FileInfo(Me.tbKabaImport.Text))

                        'Tabellenname davor jeweils 9 Zeilen, Spalten davor für zylinderüberschrift vor 8 Spalten, Schlüsselbezeichnung
                        Dim iSnr As Integer
                        ' startAnzSchluessel addresses the cylinder count column and
                        ' startAnzZylinder the key count row, so go by the numbers, not the names.
                        Dim startZaehler As Integer = 9
                        Dim startSpZaehler As Integer = 8
                        Dim startAnzSchluessel As Integer = 3
                        Dim startZnr As Integer = 7
                        Dim startSnr As Integer = 2
                        Dim startAnzZylinder As Integer = 4
                        Dim startZname As Integer = 8
                        Dim startSname As Integer = 5

                        ' Each checked item text is used as a worksheet name. All per-sheet state
                        ' declared inside this loop, including the dialog modes and keyanzahl,
                        ' starts fresh for every sheet.
                        For Each kundenkreisordner As String In Me.CheckedListBox1.CheckedItems

                            Dim ws As ExcelWorksheet = xlPackage.Workbook.Worksheets(kundenkreisordner)
                            Dim lastrow As Integer = ws.Dimension.End.Row
                            Dim lastcolumn As Integer = ws.Dimension.End.Column

                            ProgressBar.ProgressBar1.Value = 0
                            ' The bar gets one step per row from 9 to lastrow, so it cannot pass
                            ' Maximum. For example, lastrow 50 gives 42 steps against a Maximum of
                            ' 59.
                            ProgressBar.ProgressBar1.Maximum = lastrow + startZaehler
                            ProgressBar.ProgressBar1.Minimum = 0


                            Dim aktuSchluessel As String = ""

                            Dim aktuZylinder As String = ""
                            Dim Zylinder As String = ""
                            Dim zylinderName As String = ""
                            Dim iAnzZylinder As Integer
                            Dim zylinderart As String = ""
                            Dim strZylinderId As String = ""
                            Dim strZylTypId As String = ""
                            ' These modes hold the answers from the zero-count dialogs. Ja and
                            ' Nein apply to a single decision, while Alle (use 1) and Keine (keep
                            ' 0) stay in force for the rest of the sheet.
                            Dim AllesKopieren As String = "Ja"
                            Dim AlleKopieren_anzahl_schluessel As String = "Ja"
                            Dim keyanzahl As New Dictionary(Of Integer, Integer)

                            For irow As Integer = startZaehler To lastrow

                                ProgressBar.ProgressBar1.Value = ProgressBar.ProgressBar1.Value + 1
                                ProgressBar.Refresh()


                                ' Ja/Nein are cleared at the start of every row so the dialog can
                                ' ask again. Alle and Keine are left untouched and carry over.
                                If AllesKopieren = "Ja" Or AllesKopieren = "Nein" Then
                                    AllesKopieren = ""
                                ElseIf AllesKopieren = "Alle" Then
                                    AllesKopieren = "Alle"
                                End If

                                ' The first blank cell in column 7 ends this sheet, even if rows
                                ' below it hold data.
                                If (ws.Cells(irow, startZnr).Value & "") = "" Then
                                    Exit For
                                End If

                                Zylinder = Trim(ws.Cells(irow, startZnr).Value)
                                zylinderart = ws.Cells(irow, 5).Value
                                strZylTypId = ws.Cells(irow, 6).Value

                                ' Doubling single quotes keeps a quote in a cylinder number from
                                ' ending the SQL literal.
                                Dim strSQLZylExist As String = "select zylinder_nr from t_schlm_zylinder where zylinder_nr='" & Zylinder.Replace("'", "''") & "' and anlagen_Id=" & m_SAId
                                Dim drZyl As DataTable = m_ds.RunQuery(strSQLZylExist)

                                Dim blNummerZylExists As Boolean = False
                                ' When the "duplicate cylinders" option is on, an existing number
                                ' gets a suffix. For example, with separator "_", if "Z10" and
                                ' "Z10_2" exist the new number becomes "Z10_3"; if only "Z10"
                                ' exists it becomes "Z10_1".
                                If drZyl.Rows.Count > 0 AndAlso chkDoppelteZylinder.Checked Then
                                    ' neue Nummer suchen
                                    Dim sqlSuchMaxNr As String = "select zylinder_nr from t_schlm_zylinder where zylinder_nr  like '" & Zylinder.Replace("'", "''") & m_ZylinderTrennzeichen.Replace("_", "[_]") & "%' and anlagen_id=" & m_SAId & " order by id desc"
                                    Dim dtMaxNr As DataTable = m_ds.RunQuery(sqlSuchMaxNr)
                                    If dtMaxNr.Rows.Count > 0 Then
                                        ' The row with the highest id is the most recently
                                        ' inserted one, so its suffix is used, not the numerically
                                        ' largest.
                                        Dim zArr() As String = dtMaxNr.Rows(0).Item("zylinder_nr").ToString.Split(m_ZylinderTrennzeichen)
                                        If zArr.Length > 1 Then
                                            Zylinder = Zylinder & m_ZylinderTrennzeichen & (CDbl(zArr(zArr.Length - 1)) + 1)
                                        End If

                                    Else
                                        Zylinder = Zylinder & m_ZylinderTrennzeichen & "1"
                                    End If

                                    blNummerZylExists = True

                                End If


                                ' An existing cylinder that was not renumbered is not inserted
                                ' again, but its count from column 3 is still read (Val gives 0
                                ' for blank or non-numeric text), so its assignments below can
                                ' still be recorded.
                                If drZyl.Rows.Count > 0 AndAlso Not blNummerZylExists Then
                                    WriteToProgressbar(ProgressBar, "Zylinder " & Zylinder & " bereits vorhanden")
                                    iAnzZylinder = Val(ws.Cells(irow, startAnzSchluessel).Value & "")
                                Else


                                    ' The name falls back to the trimmed number when column 2 is
                                    ' blank. The error branch is reached only when column 7 holds
                                    ' spaces alone, which passes the blank check above.
                                    If Not (ws.Cells(irow, startSnr).Value Is Nothing) AndAlso (ws.Cells(irow, startSnr).Value.ToString.Trim(" "c) <> "") Then
                                        zylinderName = CStr(ws.Cells(irow, startSnr).Value)
                                    ElseIf Not (ws.Cells(irow, startZnr).Value Is Nothing) AndAlso (ws.Cells(irow, startZnr).Value.ToString.Trim(" "c) <> "") Then
                                        zylinderName = ws.Cells(irow, startZnr).Value.ToString.Trim(" "c)
                                    Else
                                        ' Fehlermeldung, da kein name gesetzt werden konnte
                                        WriteToProgressbar(ProgressBar, "Es konnte kein Zylindername gesetzt werden-->Abbruch")
                                        ' Leaving here skips CommitTransaction; the Finally block
                                        ' then calls RollbackTransaction.
                                        Exit Sub
                                    End If

                                    ' anzahl für zylinder holen
                                    If IsNumeric(ws.Cells(irow, startAnzSchluessel).Value) AndAlso ws.Cells(irow, startAnzSchluessel).Value > 0 Then
                                        ' Only a numeric count above 0 is taken as is; zero or
                                        ' non-numeric counts go through the mode handling below.
                                        iAnzZylinder = CInt(ws.Cells(irow, startAnzSchluessel).Value)
                                    ElseIf Not IsNumeric(ws.Cells(irow, startAnzSchluessel).Value) OrElse ws.Cells(irow, startAnzSchluessel).Value = 0 Or AllesKopieren = "Keine" Then
                                        WriteToProgressbar(ProgressBar, "Zylinder " & Zylinder & " Anzahl = 0")
                                        If AllesKopieren = "Keine" Then
                                            ' Under Keine the cell value is kept, so a blank or 0
                                            ' stays 0 and the cylinder is created without a count.
                                            iAnzZylinder = Val(ws.Cells(irow, startAnzSchluessel).Value & "")
                                        End If

                                        If AllesKopieren = "Alle" Then
                                            iAnzZylinder = 1
                                        ElseIf Not (AllesKopieren = "Keine" And iAnzZylinder = 0) AndAlso Not (AllesKopieren = "Keine" And iAnzZylinder >= 1) Then
                                            Using Msg As Form = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Zylinder darf nicht 0 sein!")
                                                Dim hMsgIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
                                                Msg.TopMost = True
                                                Msg.Icon = System.Drawing.Icon.FromHandle(hMsgIcon)
                                                Msg.StartPosition = FormStartPosition.CenterParent
                                                Msg.Text = "Anzahl ändern..."
                                                Msg.ShowDialog(Me)
                                                DestroyIcon(hMsgIcon)
                                                ' Yes/OK use 1 for this cylinder, No/Ignore use 0,
                                                ' and OK/Ignore also fix the answer for later rows
                                                ' of this sheet.
                                                If Msg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                                                    AllesKopieren = "Ja"
                                                    iAnzZylinder = 1
                                                ElseIf Msg.DialogResult = System.Windows.Forms.DialogResult.OK Then
                                                    'Alle
                                                    AllesKopieren = "Alle"
                                                    iAnzZylinder = 1
                                                ElseIf Msg.DialogResult = System.Windows.Forms.DialogResult.No Then
                                                    ' Nein
                                                    AllesKopieren = "Nein"
                                                    iAnzZylinder = 0
                                                ElseIf Msg.DialogResult = System.Windows.Forms.DialogResult.Ignore Then
                                                    'Keine
                                                    AllesKopieren = "Keine"
                                                    iAnzZylinder = 0
                                                ElseIf Msg.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                                                    'Abbruch
                                                    MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.Information)
                                                    Exit Sub
                                                End If
                                            End Using

                                        End If
                                    End If

                                    ' Special characters in cylinder fields are only reported; the
                                    ' cylinder is still inserted.
                                    If Not SmMain.sonderzeichen(Zylinder, "Zylindernummer") OrElse Not SmMain.sonderzeichen(zylinderName, "Zylindername") OrElse Not SmMain.sonderzeichen(zylinderart, "Art") Then
                                        WriteToProgressbar(ProgressBar, "Zylindername, -nummer, -art beinhaltet ein Sonderzeichen" & Zylinder & "," & zylinderName & "," & zylinderart)
                                    End If

                                    ' Zylinder anlegen
                                    If Trim(Zylinder) <> "" Then
                                        ' Zylinder may by now carry the duplicate suffix, and that
                                        ' suffixed number is the one stored.
                                        insert_zylinder(Zylinder, zylinderName, iAnzZylinder, zylinderart, strZylinderId, strZylTypId)
                                    End If
                                End If


                                ' lookuptabelle für kombobox füllen
                                If AllesKopieren = "Ja" Or AllesKopieren = "Alle" Or (iAnzZylinder >= 1 Or AllesKopieren = "") Then
                                    ' The lookup fill is skipped only when the mode is Nein or
                                    ' Keine and the count is below 1.
                                    abfrage_zylinder_lookupwerte(Trim(zylinderart), "", "", "")
                                End If

                                ' Schlüssel und Zuordnung in db übernehmen
                                For jcol As Integer = startSpZaehler To lastcolumn

                                    ' Schlüsselname importieren
                                    If ws.Cells(startZname, jcol).Value Is Nothing OrElse ws.Cells(startZname, jcol).Value.ToString = "" Then
                                        ' The first empty key-number cell in row 8 ends the key
                                        ' columns; since row 8 is fixed, every data row sees the
                                        ' same columns.
                                        Exit For
                                    End If

                                    aktuSchluessel = Trim(CStr(ws.Cells(startZname, jcol).Value))


                                    'Schlüsselanzahl holen
                                    iSnr = ws.Cells(startAnzZylinder, jcol).Value
                                    ' Key counts are checked and asked about only on the first
                                    ' data row. Later rows reuse the count decided there.
                                    If irow = startZaehler Then
                                        ' In this loop Ja/Nein are cleared per key column, so a Ja
                                        ' or Nein answer covers one column, while Alle/Keine cover
                                        ' the rest of the sheet.
                                        If AlleKopieren_anzahl_schluessel = "Ja" Or AlleKopieren_anzahl_schluessel = "Nein" Then
                                            AlleKopieren_anzahl_schluessel = ""
                                        ElseIf AlleKopieren_anzahl_schluessel = "Alle" Then
                                            AlleKopieren_anzahl_schluessel = "Alle"
                                        End If
                                        ' A zero count, or Keine mode, leads to the dialog logic.
                                        ' Any other count is taken from row 4 and, unless Alle is
                                        ' active, sets the mode to Ja.
                                        If iSnr = 0 Or AlleKopieren_anzahl_schluessel = "Keine" Then

                                            If AlleKopieren_anzahl_schluessel = "Keine" AndAlso Trim(ws.Cells(startAnzZylinder, jcol).Value) <> "" Then
                                                iSnr = ws.Cells(startAnzZylinder, jcol).Value
                                            End If

                                            If AlleKopieren_anzahl_schluessel = "Alle" Then
                                                iSnr = 1
                                            ElseIf AlleKopieren_anzahl_schluessel <> "Keine" AndAlso Not (AlleKopieren_anzahl_schluessel = "Keine" And iSnr = 0) AndAlso Not (AlleKopieren_anzahl_schluessel = "Keine" And iSnr >= 1) Then
                                                Dim Msg As Form = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Schlüssel darf nicht 0 sein!")
                                                Dim hMsgIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
                                                Msg.TopMost = True
                                                Msg.Icon = System.Drawing.Icon.FromHandle(hMsgIcon)
                                                Msg.StartPosition = FormStartPosition.CenterParent
                                                Msg.Text = "Anzahl ändern..."
                                                Msg.ShowDialog(Me)
                                                Msg.Dispose()
                                                DestroyIcon(hMsgIcon)
                                                If Msg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                                                    AlleKopieren_anzahl_schluessel = "Ja"
                                                    iSnr = 1
                                                ElseIf Msg.DialogResult = System.Windows.Forms.DialogResult.OK Then
                                                    'Alle
                                                    AlleKopieren_anzahl_schluessel = "Alle"
                                                    iSnr = 1
                                                ElseIf Msg.DialogResult = System.Windows.Forms.DialogResult.No Then
                                                    ' Nein
                                                    AlleKopieren_anzahl_schluessel = "Nein"
                                                    iSnr = 0
                                                ElseIf Msg.DialogResult = System.Windows.Forms.DialogResult.Ignore Then
                                                    'Keine
                                                    AlleKopieren_anzahl_schluessel = "Keine"
                                                    iSnr = 0
                                                ElseIf Msg.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                                                    'Abbruch
                                                    MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.Information)
                                                    Exit Sub
                                                End If

                                            End If
                                        Else
                                            If AlleKopieren_anzahl_schluessel <> "Alle" Then
                                                AlleKopieren_anzahl_schluessel = "Ja"
                                            End If

                                            iSnr = ws.Cells(startAnzZylinder, jcol).Value
                                        End If


                                        If AlleKopieren_anzahl_schluessel = "Ja" Or AlleKopieren_anzahl_schluessel = "Alle" Or iSnr >= 1 Then

                                            ' Key numbers already stored for this system are
                                            ' reported and not inserted again; assignments to them
                                            ' are still written below.
                                            Dim strSQLSchlExist As String = "select schluessel_nr from t_schlm_schluessel where schluessel_nr='" & aktuSchluessel.Replace("'", "''") & "' and anlagen_id=" & m_SAId
                                            If m_ds.RunQuery(strSQLSchlExist).Rows.Count > 0 Then
                                                WriteToProgressbar(ProgressBar, "Schlüssel bereits vorhanden " & aktuSchluessel)
                                            Else
                                                ' The key name comes from row 5 of the same column.
                                                aktuZylinder = CStr(ws.Cells(startSname, jcol).Value)

                                                ' Schlüsselname importieren
                                                If Not SmMain.sonderzeichen(aktuSchluessel, "Schlüsselnummer") OrElse Not SmMain.sonderzeichen(aktuZylinder, "Schlüsselname") Then
                                                    ' Unlike cylinder fields, a special character in a
                                                    ' key number or name ends the whole import; the
                                                    ' Finally block then rolls back.
                                                    WriteToProgressbar(ProgressBar, "Schlüsselnummer oder Schlüsselname beinhalten ein Sonderzeichen.")
                                                    Exit Sub
                                                End If

                                                If IsNumeric(iSnr) And iSnr > 0 Then
                                                    ' A key with count 0 is never inserted, even under
                                                    ' Ja.
                                                    insert_schluessel(aktuSchluessel, aktuZylinder, iSnr, CInt(m_SAId), m_HerstellerId)
                                                End If
                                            End If

                                        End If
                                        ' The count decided on the first row is stored per column,
                                        ' and later rows take it from here instead of asking
                                        ' again.
                                        keyanzahl(jcol) = iSnr
                                    ElseIf keyanzahl.ContainsKey(jcol) Then
                                        iSnr = keyanzahl(jcol)
                                    Else

                                        ' Only for a key column without a count from the first
                                        ' row: a zero count becomes 1 under "Alle", otherwise 0.
                                        If ws.Cells(startAnzZylinder, jcol).Value = 0 Or AlleKopieren_anzahl_schluessel = "Keine" Then
                                            If AlleKopieren_anzahl_schluessel = "Keine" AndAlso Trim(ws.Cells(startAnzZylinder, jcol).Value) <> "" Then
                                                iSnr = ws.Cells(startAnzZylinder, jcol).Value
                                            End If

                                            If AlleKopieren_anzahl_schluessel = "Alle" Then
                                                iSnr = 1
                                            End If
                                        Else
                                            iSnr = Trim(ws.Cells(startAnzZylinder, jcol).Value)
                                        End If

                                    End If


                                    'Zuordnung eintragen
                                    If iSnr >= 1 And iAnzZylinder >= 1 Then
                                        ' Only an upper or lower case X marks an assignment; a
                                        ' blank cell (Nothing) compares as an empty string and is
                                        ' skipped.
                                        If ws.Cells(irow, jcol).Value = "X" Or ws.Cells(irow, jcol).Value = "x" Then

                                            If aktuSchluessel <> "" And Zylinder <> "" Then
                                                ' The assignment links the key number to the
                                                ' cylinder number as stored, including any duplicate
                                                ' suffix.
                                                insert_zuweisung(aktuSchluessel, Zylinder)
                                            End If
                                        End If
                                    End If

                                Next

                            Next

                        Next

                        ' Reached only after every checked sheet is done; any exception or early
                        ' Exit Sub bypasses it.
                        m_ds.CommitTransaction()

                        WriteToProgressbar(ProgressBar, "Daten erfolgreich importiert")
                        MsgBox("Import war erfolgreich.", MsgBoxStyle.Information)
                    End Using

                Else
                    MsgBox("Bitte wählen Sie ein File für den Import aus!", MsgBoxStyle.Information)
                End If

            Catch ex As Exception
                ' Every failure, including a sheet name with no matching worksheet, is reported
                ' here with its message.
                TORTERIO.LogHandler.ShowError(GetType(SMImpExp), "Fehler beim Schließplanimport " & vbNewLine & ex.Message, ex)

            Finally
                ' Runs on every path out of the Try block, so an import that stopped early leaves
                ' its changes uncommitted.
                m_ds.RollbackTransaction()

            End Try

        End If
    End Sub

End Class
