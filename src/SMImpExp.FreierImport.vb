' Imports a locking plan from an Excel workbook into the current plant's tables, after a prompt
' warning that the plant's existing data will be deleted. A link click reads the start row and the
' row and column positions from a settings dialog, starts Excel over COM and, inside one database
' transaction opened after delete_SA, reads each checked sheet into an array in a single call.
' Cylinders run down the rows from the start row, keys run across the columns with their number,
' name and count in fixed header rows, and an X at a crossing assigns that key to that row's
' cylinder. Zero or missing counts are settled through a four-way prompt, and two string flags
' remember "for all" answers for the rest of the sheet. The class field Exl and the shared
' connection of m_ds tie the success path, the Catch block and the Finally block together.
Imports System.Runtime.InteropServices
Imports GarlaRen.Controltemplates
Imports System.CodeDom
Imports System.Data.OleDb
Imports GarlaRen.Core
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form


#Region "-------------Fremdimporte---------------------------------------------------------------------------------------------"

    ''' <summary>
    ''' Freier Import
    ''' </summary>
    Private Sub lbFreierImport_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbFreierImport.LinkClicked
        ' AskImport's result is compared only with vbNo, so any other answer continues, and
        ' nothing is opened or changed before this point.
        If AskImport("Wollen Sie wirklich einen Freien Import dürchführen?" & vbNewLine & "Alle bereits vorhandenen Daten dieser Anlage werden gelöscht!") = vbNo Then Exit Sub
        Try
            ' The import runs only when the path box holds text; otherwise the Else branch only
            ' asks for a file.
            If (Trim(tbFreierImport.Text <> "")) = True Then
                ' Every one of these starting values is overwritten from the dialog below, so
                ' changing them here has no effect on the import.
                Dim zeile As Integer = 9
                Dim Schluesselspalte As Integer = 8
                Dim Zylinderanzahlspalte As Integer = 3
                Dim ZylBezSpalte As Integer = 2
                Dim Zylindernummerspalte As Integer = 7
                Dim SchlAnzahlSpalte As Integer = 4
                Dim Schluesselnummerspalte As Integer = 8
                Dim Schluesselnamespalte As Integer = 6
                ' The dialog receives the data source and the fixed text "KABA"; its controls are
                ' read after it closes, whatever button closed it, and the Abort check follows the
                ' reads.
                Dim FImpStartrowStartcol As New FImpStartrowStartcol(m_ds, "KABA")
                FImpStartrowStartcol.ShowDialog()
                ' The cylinder-side positions are turned into column numbers by GetSpaltennummer,
                ' while zeile is the first data row of the cylinders.
                Schluesselspalte = GetSpaltennummer(FImpStartrowStartcol.cmbSchluessel.Text)
                zeile = Convert.ToInt32(FImpStartrowStartcol.nudZylinder.Value)
                Zylinderanzahlspalte = GetSpaltennummer(FImpStartrowStartcol.cmbAnzahlZylinder.Text)
                ZylBezSpalte = GetSpaltennummer(FImpStartrowStartcol.cmbZylinderbez.Text)
                Zylindernummerspalte = GetSpaltennummer(FImpStartrowStartcol.cmbZylindernr.Text)
                ' Despite their names, these three values are used as row indexes into rngData:
                ' the header rows holding each key's count, number and name, with one key per
                ' column.
                SchlAnzahlSpalte = Convert.ToInt32(FImpStartrowStartcol.nudAnzahlSchluessel.Value)
                Schluesselnummerspalte = Convert.ToInt32(FImpStartrowStartcol.nudSchluesselnr.Value)
                Schluesselnamespalte = Convert.ToInt32(FImpStartrowStartcol.nudSchluesselname.Value)
                If FImpStartrowStartcol.DialogResult = Windows.Forms.DialogResult.Abort Then Exit Sub
                '*******************************************************************************************************************************
                'Excel aufmachen und die Sheetnummer finden
                Dim Sheetnummer As Integer
                Dim zaehler As Integer

                ' GetObject with an empty path and a class name starts a new Excel instance over
                ' COM; Exl is a class field, so the Catch block can reach it.
                Exl = GetObject("", "Excel.Application")
                If Not Exl Is Nothing Then
                    ' The connection opened here is shared by every query and insert helper below
                    ' and is closed both after the commit and in Finally.
                    m_ds.OpenConnection()
                    Dim cmd As Common.DbCommand = m_ds.Connection.CreateCommand

                    ' Runs once, before any sheet is read, inside the transaction: a later sheet that
                    ' fails or an abort rolls the deletion back.
                    m_ds.BeginTransaction()
                    delete_SA()

                    For Each a As String In CheckedListBox1.CheckedItems
                        ' Each checked item is expected to read "Blatt" plus a number, so "Blatt3"
                        ' selects sheet 3; any other text makes CInt throw and ends in the Catch
                        ' block.
                        Sheetnummer = CInt(a.Replace("Blatt", ""))
                        ' The workbook is opened again for every checked sheet before that sheet
                        ' is selected.
                        Exl.Workbooks.Open(tbFreierImport.Text)
                        Exl.ActiveWorkbook.Sheets(Sheetnummer).Select()
                        Dim schluessel = ""
                        Dim schluesselname = ""
                        Dim zylindernummer = ""
                        Dim zylindername = ""
                        Dim zylinderart = ""
                        Dim masterbez = ""
                        Dim funktionscode = ""
                        ' These flags hold the answer to the zero-count prompt for cylinders and
                        ' keys: "Ja" and "Nein" apply to one item, "Alle" and "Keine" to the rest
                        ' of the sheet; both restart at "Ja" for each sheet.
                        Dim FragenMehrereSchluessel = "Ja"
                        Dim FragenMehrereZveisstellen = "Ja"

                        Dim anzLines As Integer = CInt(Exl.ActiveWorkbook.Sheets(Sheetnummer).UsedRange.Rows.Count)
                        Dim anzCols As Integer = CInt(Exl.ActiveWorkbook.Sheets(Sheetnummer).UsedRange.Columns.Count)

                        Dim ws As Object = Exl.ActiveWorkbook.Sheets(Sheetnummer)
                        ' Reading Value of the whole range returns a 1-based two-dimensional array
                        ' in one COM call, so rngData(row, column) below needs no further Excel
                        ' calls; the range starts at A1 and spans the used-range counts.
                        Dim rngData As Object = ws.Range(ws.Cells(1, 1), ws.Cells(anzLines, anzCols)).Value

                        Dim oProgress As FProgress

                        oProgress = New FProgress
                        oProgress.Show()
                        oProgress.TopMost = True
                        ' The maximum is the full row count while the bar advances only from the
                        ' start row, so it reaches the maximum only when data starts in row 1 and
                        ' runs to the last row.
                        oProgress.ProgressBar1.Maximum = Exl.ActiveWorkbook.Sheets(Sheetnummer).UsedRange.Rows.Count
                        oProgress.ProgressBar1.Minimum = 0
                        'hier geht es zeilenweise los!!!
                        'Zeilendurchlauft 
                        Dim Zylinderanzahl As Integer
                        For aktZeile As Integer = zeile To anzLines
                            oProgress.ProgressBar1.Value += 1
                            ' Single-item answers are cleared at the start of each row so the next
                            ' zero count asks again, while "Alle" and "Keine" stay in force.
                            If FragenMehrereSchluessel = "Ja" Or FragenMehrereSchluessel = "Nein" Then
                                FragenMehrereSchluessel = ""
                            ElseIf FragenMehrereSchluessel = "Alle" Then
                                FragenMehrereSchluessel = "Alle"
                            End If

                            ' The first row with an empty cylinder number ends this sheet, even if
                            ' rows follow.
                            If rngData(aktZeile, Zylindernummerspalte) = "" Then Exit For
                            zylindernummer = Trim(rngData(aktZeile, Zylindernummerspalte))
                            Dim db As String
                            ' Single quotes are doubled so the number fits inside the SQL literal;
                            ' the lookup is limited to the current plant m_SAId.
                            db = "select zylinder_nr from t_schlm_zylinder where zylinder_nr='" & zylindernummer.Replace("'", "''") & "' and anlagen_Id=" & m_SAId
                            Dim dt As System.Data.DataTable = m_ds.RunQuery(db)
                            Dim Zylindernummerangepasst As Boolean = False
                            ' With duplicates allowed, an existing number gets a counted suffix:
                            ' with separator "-" and the newest match "Z1-2", the last part 2
                            ' becomes 3 and the cylinder is stored as "Z1-3"; with no suffixed
                            ' match it becomes "Z1-1". The underscore is bracketed because it is a
                            ' single-character wildcard in LIKE.
                            If dt.Rows.Count > 0 AndAlso chkDoppelteZylinder.Checked = True Then
                                Dim di As String
                                di = "select zylinder_nr from t_schlm_zylinder where zylinder_nr  like '" & zylindernummer.Replace("'", "''") & m_ZylinderTrennzeichen.Replace("_", "[_]") & "%' and anlagen_id=" & m_SAId & " order by id desc"
                                Dim dtDoppelteZyl As System.Data.DataTable = m_ds.RunQuery(di)
                                If dtDoppelteZyl.Rows.Count > 0 Then
                                    Dim cols = dtDoppelteZyl.Rows(0).Item("zylinder_nr").ToString.Split(m_ZylinderTrennzeichen)
                                    ' If the newest match splits into one part only, no suffix is
                                    ' added, yet the number still counts as adjusted below.
                                    If cols.Length > 1 Then
                                        zylindernummer &= m_ZylinderTrennzeichen & CDbl(cols(cols.Length - 1)) + 1
                                    End If
                                Else
                                    zylindernummer &= m_ZylinderTrennzeichen & "1"
                                End If

                                Zylindernummerangepasst = True
                            End If


                            ' An existing number that was not renumbered is only logged; the count
                            ' logic is skipped, but the key columns of this row are still walked.
                            If dt.Rows.Count > 0 AndAlso Zylindernummerangepasst = False Then
                                WriteToProgressbar(oProgress, "Zylinder " & zylindernummer & " bereits vorhanden")
                            Else

                                zylindername = rngData(aktZeile, ZylBezSpalte)
                                If zylindername = "" Then
                                    zylindername = "_"
                                End If
                                ' A positive numeric cell is used as it is; 0, text or the "Keine"
                                ' mode go to the second branch. A negative number matches neither
                                ' branch, so Zylinderanzahl, declared outside the row loop, keeps
                                ' the value of the row before.
                                If IsNumeric(rngData(aktZeile, Zylinderanzahlspalte)) = True AndAlso rngData(aktZeile, Zylinderanzahlspalte) > 0 Then
                                    Zylinderanzahl = rngData(aktZeile, Zylinderanzahlspalte)
                                ElseIf Not IsNumeric(rngData(aktZeile, Zylinderanzahlspalte)) OrElse rngData(aktZeile, Zylinderanzahlspalte) = 0 Or FragenMehrereSchluessel = "Keine" Then
                                    WriteToProgressbar(oProgress, "Zylinder " & zylindernummer & " Anzahl = 0")
                                    If FragenMehrereSchluessel = "Keine" Then
                                        ' In "Keine" mode the cell is read again through Excel,
                                        ' and Val turns text into 0, so a non-numeric cell gives a
                                        ' count of 0.
                                        Zylinderanzahl = Val(Exl.ActiveSheet.Cells(aktZeile, Zylinderanzahlspalte).value & "")
                                    End If

                                    ' Only cases not settled by a remembered answer show the
                                    ' prompt; "Keine" leaves the count just read untouched.
                                    If FragenMehrereSchluessel = "Alle" Then
                                        Zylinderanzahl = 1
                                    ElseIf FragenMehrereSchluessel = "Keine" And Zylinderanzahl = 0 Then
                                    ElseIf FragenMehrereSchluessel = "Keine" And Zylinderanzahl >= 1 Then
                                    Else
                                        Dim msg As System.Windows.Forms.Form
                                        msg = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Zylinder darf nicht 0 sein!")
                                        msg.TopMost = True
                                        msg.Icon = icon.FromHandle(My.Resources.PlugInIcon.GetHicon)
                                        msg.StartPosition = FormStartPosition.CenterParent
                                        msg.Text = "Anzahl ändern..."
                                        msg.ShowDialog(Me)
                                        ' Yes = 1 for this row, OK = 1 for all further rows, No =
                                        ' 0 for this row, Ignore = keep 0 for all further rows,
                                        ' Abort = leave the import at once. The Finally block
                                        ' still rolls back and closes the connection.
                                        If msg.DialogResult = DialogResult.Yes Then
                                            FragenMehrereSchluessel = "Ja"
                                            Zylinderanzahl = 1
                                        ElseIf msg.DialogResult = DialogResult.OK Then
                                            FragenMehrereSchluessel = "Alle"
                                            Zylinderanzahl = 1
                                        ElseIf msg.DialogResult = DialogResult.No Then
                                            FragenMehrereSchluessel = "Nein"
                                            Zylinderanzahl = 0
                                        ElseIf msg.DialogResult = DialogResult.Ignore Then
                                            FragenMehrereSchluessel = "Keine"
                                            Zylinderanzahl = 0
                                        ElseIf msg.DialogResult = DialogResult.Abort Then
                                            MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.Information)
                                            Exit Sub
                                        End If
                                    End If
                                End If


                            End If


                            ' A cylinder is written when it is new or renumbered and the flag or
                            ' count allows it. Example: after the answer No the flag is "Nein" and
                            ' the count 0, so nothing is inserted; a positive count from the sheet
                            ' leaves the flag "" and passes.
                            If (FragenMehrereSchluessel = "Ja" Or FragenMehrereSchluessel = "Alle" Or Zylinderanzahl >= 1 Or FragenMehrereSchluessel = "") AndAlso (dt.Rows.Count = 0 OrElse Zylindernummerangepasst) Then

                                ' The cylinder type always comes from column 6, not from a dialog
                                ' setting.
                                zylinderart = rngData(aktZeile, 6)
                                ' Special characters in cylinder fields are only logged, and the
                                ' cylinder is still imported, unlike keys further down.
                                If Not SmMain.sonderzeichen(zylindernummer, "Zylindernummer") OrElse Not SmMain.sonderzeichen(zylindername, "Zylindername") OrElse Not SmMain.sonderzeichen(zylinderart, "Art") Then
                                    WriteToProgressbar(oProgress, "Zylindername, -nummer, -art beinhaltet ein Sonderzeichen" & zylindernummer & "," & zylindername & "," & zylinderart)
                                End If

                                ' masterbez and funktionscode are never filled in this method, so
                                ' insert_zylinder always receives empty strings for them.
                                abfrage_zylinder_lookupwerte(Trim(zylinderart), "", "", "")
                                If Trim(zylindernummer) <> "" Then
                                    insert_zylinder(zylindernummer, zylindername, Zylinderanzahl, zylinderart, masterbez, funktionscode)
                                End If
                            End If

                            Dim Schluesselanzahl As Integer
                            ' Keys run across the columns from Schluesselspalte; the first column
                            ' with an empty key-number header cell ends the key walk for this row.
                            For Spalte = Schluesselspalte To anzCols
                                If rngData(Schluesselnummerspalte, Spalte) = "" Then
                                    Exit For
                                Else
                                    ' The count is reset per column so a value from the previous
                                    ' key never carries into the next one.
                                    Schluesselanzahl = 0

                                    schluessel = Trim(rngData(Schluesselnummerspalte, Spalte))

                                    '-----------------------
                                    schluessel = Trim(schluessel)
                                    ' Key records are created only while the first data row is
                                    ' processed; on later rows the same header cells only decide
                                    ' whether an assignment is written.
                                    If aktZeile = zeile Then

                                        'Schlüssel einlesen
                                        If FragenMehrereZveisstellen = "Ja" Or FragenMehrereZveisstellen = "Nein" Then
                                            FragenMehrereZveisstellen = ""
                                        ElseIf FragenMehrereZveisstellen = "Alle" Then
                                            FragenMehrereZveisstellen = "Alle"
                                        End If
                                        ' A blank or zero count, or an active "Keine" answer,
                                        ' leads to the prompt or to a remembered answer; any other
                                        ' value is taken from the sheet.
                                        If Trim(CStr(rngData(SchlAnzahlSpalte, Spalte))) = String.Empty OrElse rngData(SchlAnzahlSpalte, Spalte) = 0 OrElse FragenMehrereZveisstellen = "Keine" Then

                                            If FragenMehrereZveisstellen = "Keine" Then
                                                If Trim(rngData(SchlAnzahlSpalte, Spalte)) <> "" Then
                                                    Schluesselanzahl = rngData(SchlAnzahlSpalte, Spalte)
                                                End If
                                            End If

                                            ' Because the "Keine" test comes first, a remembered
                                            ' "Keine" keeps whatever count was read from the cell,
                                            ' including 0.
                                            If FragenMehrereZveisstellen = "Alle" Then
                                                Schluesselanzahl = 1
                                            ElseIf FragenMehrereZveisstellen = "Keine" Then
                                            ElseIf FragenMehrereZveisstellen = "Keine" And Schluesselanzahl = 0 Then
                                            ElseIf FragenMehrereZveisstellen = "Keine" And Schluesselanzahl >= 1 Then
                                            Else
                                                Dim msg As System.Windows.Forms.Form
                                                msg = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Schlüssel darf nicht 0 sein!")
                                                msg.TopMost = True
                                                msg.Icon = icon.FromHandle(My.Resources.PlugInIcon.GetHicon)
                                                msg.StartPosition = FormStartPosition.CenterParent
                                                msg.Text = "Anzahl ändern..."
                                                msg.ShowDialog(Me)
                                                If msg.DialogResult = DialogResult.Yes Then
                                                    FragenMehrereZveisstellen = "Ja"
                                                    Schluesselanzahl = 1
                                                ElseIf msg.DialogResult = DialogResult.OK Then
                                                    FragenMehrereZveisstellen = "Alle"
                                                    Schluesselanzahl = 1
                                                ElseIf msg.DialogResult = DialogResult.No Then
                                                    FragenMehrereZveisstellen = "Nein"
                                                    Schluesselanzahl = 0
                                                ElseIf msg.DialogResult = DialogResult.Ignore Then
                                                    FragenMehrereZveisstellen = "Keine"
                                                    Schluesselanzahl = 0
                                                ElseIf msg.DialogResult = DialogResult.Abort Then
                                                    MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.Information)
                                                    Exit Sub
                                                End If
                                            End If
                                        Else
                                            ' A count present in the sheet sets the flag to "Ja"
                                            ' without replacing a remembered "Alle".
                                            If FragenMehrereZveisstellen <> "Alle" Then FragenMehrereZveisstellen = "Ja"
                                            Schluesselanzahl = CInt(rngData(SchlAnzahlSpalte, Spalte))
                                        End If

                                        ' Since an explicit count sets "Ja", this test passes for
                                        ' every key whose count came from the sheet; the
                                        ' positive-count test before the insert then holds back
                                        ' counts below 1.
                                        If FragenMehrereZveisstellen = "Ja" Or FragenMehrereZveisstellen = "Alle" Or Schluesselanzahl >= 1 Then
                                            Dim dbS As String
                                            dbS = "select schluessel_nr from t_schlm_schluessel where schluessel_nr='" & schluessel.Replace("'", "''") & "' and anlagen_id=" & m_SAId
                                            Dim dtS As System.Data.DataTable = m_ds.RunQuery(dbS)
                                            If dtS.Rows.Count > 0 Then
                                                WriteToProgressbar(oProgress, "Schlüssel bereits vorhanden " & schluessel)
                                            Else
                                                schluesselname = Trim(rngData(Schluesselnamespalte, Spalte))
                                                ' Unlike cylinders, a special character in a key
                                                ' number or name ends the whole import at once.
                                                If Not SmMain.sonderzeichen(schluessel, "Schlüsselnummer") OrElse Not SmMain.sonderzeichen(schluesselname, "Schlüsselname") Then Exit Sub

                                                If IsNumeric(Schluesselanzahl) = True And Schluesselanzahl > 0 Then
                                                    insert_schluessel(schluessel, schluesselname, Schluesselanzahl, m_SAId, m_HerstellerId)
                                                End If


                                            End If

                                        End If
                                    Else
                                        'Zuweisung einlesen
                                        If (Trim(rngData(SchlAnzahlSpalte, Spalte)) = String.Empty OrElse rngData(SchlAnzahlSpalte, Spalte) = 0) Or FragenMehrereZveisstellen = "Keine" Then
                                            ' On later rows no prompt is shown: a blank or zero
                                            ' count stays 0 unless the remembered answer is
                                            ' "Alle", giving 1, or "Keine", keeping the cell
                                            ' value.
                                            If FragenMehrereZveisstellen = "Keine" Then
                                                If Trim(rngData(SchlAnzahlSpalte, Spalte)) <> "" Then
                                                    Schluesselanzahl = rngData(SchlAnzahlSpalte, Spalte)
                                                End If
                                            End If

                                            If FragenMehrereZveisstellen = "Alle" Then
                                                Schluesselanzahl = 1
                                            End If

                                        Else
                                            ' The trimmed cell text is converted to Integer
                                            ' implicitly; text that is not a number throws and
                                            ' ends in the Catch block.
                                            Schluesselanzahl = Trim(rngData(SchlAnzahlSpalte, Spalte))
                                        End If
                                    End If
                                    ' An assignment needs a key count and a cylinder count of at
                                    ' least 1 and an X in either case at the crossing of cylinder
                                    ' row and key column. Example: key count 2, cylinder count 1
                                    ' and "x" in the cell insert one link.
                                    If Schluesselanzahl >= 1 And Zylinderanzahl >= 1 Then
                                        If rngData(aktZeile, Spalte) = "X" Or rngData(aktZeile, Spalte) = "x" Then
                                            If schluessel <> "" And zylindernummer <> "" Then
                                                insert_zuweisung(schluessel, zylindernummer)
                                            End If
                                        End If
                                    End If


                                    '-----------------------

                                End If
                            Next
                        Next
                    Next
                    ' All sheets are committed together, so a failure on any sheet leaves none of
                    ' them stored.
                    m_ds.CommitTransaction()
                    cmd.Dispose()
                    cmd = Nothing

                    m_ds.CloseConnection()
                    MsgBox("Import war erfolgreich.", MsgBoxStyle.Information)
                    ' The workbook is saved on close, then Excel is quit and the field cleared, so
                    ' the Catch block finds no running instance.
                    Exl.ActiveWorkbook.Close(SaveChanges:=True)
                    Exl.Quit()
                    Exl = Nothing
                End If
                '*******************************************************************************************************************************

            Else
                MsgBox("Bitte wählen sie ein File aus!", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' Any exception from Excel, the queries or the conversions ends here; the workbook is
            ' closed without the explicit save flag used on success.
            MsgBox("Fehler beim Schließplanimport", MsgBoxStyle.Critical)
            If Exl IsNot Nothing Then
                If Exl.ActiveWorkbook IsNot Nothing Then Exl.ActiveWorkbook.Close()
                Exl.Quit()
                Exl = Nothing
            End If
        Finally
            ' Runs on every exit path, including the Exit Sub calls inside the loops, which are
            ' rolled back; Excel is still open only after those.
            m_ds.RollbackTransaction()
            If Not m_ds Is Nothing Then m_ds.CloseConnection()
            ImpExcelSchliessen()
        End Try
    End Sub

#End Region

End Class
