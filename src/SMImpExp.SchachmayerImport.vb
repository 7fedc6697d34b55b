' Imports a locking plan from the checked sheets of an Excel workbook into the database and
' replaces the plan that was there. The link handler deletes the old plan inside a transaction,
' reads each sheet's used range into an array and walks the rows from row 6. A row with a cylinder
' number becomes a cylinder record. The columns from 8 onward, in rows 1 to 3, describe keys, and
' an "X" in a cylinder row under a key column becomes a key-to-cylinder assignment. Keys are
' created only on a sheet's first cylinder row, and their counts are remembered per column for
' later rows. The commit happens only after all sheets are done, and Finally always rolls back and
' closes the connection, so every early Return or exception discards the partial import.
Imports System.IO
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Environment
Imports System.Data.OleDb
Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The confirmation comes before any connection or transaction is opened, so answering No
    ''' changes nothing.
    ''' </summary>
    Private Sub lbSchachmayer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbSchachmayer.LinkClicked
        If AskImport("Wollen Sie wirklich einen Schachmayer Import dürchführen?" + vbNewLine + "Alle bereits vorhandenen Daten dieser Anlage werden gelöscht!") = MsgBoxResult.No Then
            Return
        End If
        Try
            If Trim(tbSchachmayer.Text <> "") Then
                ' Sheet layout used below: cylinder rows start at row 6, key numbers are in row 3,
                ' the key count or group type is in row 2, key names are in row 1, and key columns
                ' start at column 8, the value of R_ZylinderName.
                Dim R_ZylinderNr As Integer = 6
                Dim R_ZylinderName As Integer = 8
                Dim R_ZylinderAnzahl As Integer = 5
                Dim R_SchluesselNr As Integer = 2
                Dim iKeys As Integer
                ' GetObject with an empty path starts a new Excel instance instead of attaching to
                ' one that is already running. Exl is a class-level field, so ImpExcelSchliessen
                ' and the Catch block can close the same instance.
                Exl = GetObject("", "Excel.Application")
                If Not Exl Is Nothing Then
                    Dim kl As Integer              'Anzahl der Spalten im Excelblatt
                    Dim icols As Integer
                    Dim vsTable As Object      'Inhalt des Arbeitsblattes
                    Dim vsRange As Object      'geladener Bereich des Arbeitsblattes
                    Dim vsSheet As Object      'Arbeitsblatt
                    Dim i, j As Integer
                    Dim Zylinder As String      '=    'Zylindernr
                    Dim Zyl_Bez As String          '=    'Zylinderbez
                    Dim Zyl_Anz As Integer            '=    'Zylinderanz
                    Dim Art As String    '=    'Zylinderart

                    Dim H_SchluesselNr As String          '=    'Schlüsselnummer
                    Dim H_SchluesselBez As String         '=    'Schlüsselbez
                    Dim H_Master As String
                    Dim H_Kind_Master As String

                    ' delete_SA runs after BeginTransaction, so the rollback in Finally also
                    ' restores the deleted plan whenever the import does not reach the commit.
                    m_ds.OpenConnection()
                    Dim command As DbCommand = m_ds.Connection.CreateCommand()
                    'Schließplan löschen; an error or abort later rolls the deletion back
                    m_ds.BeginTransaction()
                    delete_SA()
                    For Each Blatt As String In CheckedListBox1.CheckedItems
                        ' Checked items are expected to read "Blatt" plus a sheet index, e.g.
                        ' "Blatt2" selects sheet 2. Any other text makes CInt throw, and the Catch
                        ' reports the error.
                        Dim BlattNr As Integer = CInt(Blatt.Replace("Blatt", ""))
                        'Öffnet die Arbeitsmappe
                        Exl.Workbooks.Open(tbSchachmayer.Text)
                        'Wählt das Tabellenblatt aus
                        Exl.ActiveWorkbook.Sheets(BlattNr).Select()

                        ' Column indexes for cylinder data: number in 4, name in 6, and count and
                        ' Art both read from column 5.
                        Dim S_ZylinderNr As Integer = 4
                        Dim S_ZylinderName As Integer = 6
                        Dim S_ZylinderAnzahl As Integer = R_ZylinderAnzahl
                        Dim S_Art As Integer = 5
                        Dim R_SchliessGrType As Integer = R_ZylinderName
                        Dim R_SchluesselZeile As Integer = 3
                        Dim R_Start As Integer = R_ZylinderNr
                        i = 0
                        Dim R_SchlOderSchlGr As Integer = R_SchluesselNr
                        Dim R_SchluesselBez As Integer = 1

                        H_SchluesselNr = ""             '=    'Schlüsselnummer
                        H_SchluesselBez = ""            '=    'Schlüsselbez
                        Zylinder = ""
                        Zyl_Bez = ""
                        Art = ""
                        H_Master = ""
                        H_Kind_Master = ""
                        ' These hold the state of the zero-count dialog. "Ja" or "Nein" applies to
                        ' one item and is reset to "" at the next one, while "Alle" and "Keine"
                        ' stick. They are declared inside the sheet loop, so every sheet starts
                        ' asking again.
                        Dim question_zyl As String = "Ja"
                        Dim question_schl As String = "Ja"
                        ' Stays False until the first cylinder row of this sheet has gone through
                        ' the key columns. Only that pass creates keys and fills iKeysSpalte.
                        Dim schluesselAngelegt As Boolean = False

                        vsSheet = Exl.ActiveWorkbook.Sheets(BlattNr)
                        ' Despite its name, icols holds the number of used rows, and kl holds the
                        ' number of used columns.
                        icols = Exl.ActiveWorkbook.Sheets(BlattNr).UsedRange.Rows.Count             'Anzahl der Zeilen im Arbeitsblatt
                        kl = Exl.ActiveWorkbook.Sheets(BlattNr).UsedRange.Columns.Count          'Anzahl der Spalten im Arbeitsblatt
                        ' A VB array bound of kl gives indexes 0 to kl, so every key column j up
                        ' to kl fits.
                        Dim iKeysSpalte As Integer() = New Integer(kl) {}
                        ' The range always starts at A1, so after reading .Value the 1-based array
                        ' element vsTable(i, j) is sheet cell row i, column j.
                        vsRange = vsSheet.Range(vsSheet.Cells(1, 1), vsSheet.Cells(icols, kl))
                        vsTable = vsRange.Value                               'Inhalt des Arbeitsblattes
                        Dim pbf As New FProgress
                        pbf.Show()
                        pbf.TopMost = True
                        pbf.ProgressBar1.Maximum = Exl.ActiveWorkbook.Sheets(BlattNr).UsedRange.Rows.Count
                        pbf.ProgressBar1.Minimum = 0
                        'Tabelle durchlaufen und die gesuchten Daten übertragen
                        For i = R_Start To icols
                            ' The loop starts at row 6, so the value stays below the maximum,
                            ' which is the full row count.
                            pbf.ProgressBar1.Value += 1
                            'Überprüfung ob Excel kein Ende mehr hat, wir benötigen Zeilennr, Schlüsselname, Anzahl, Schliessungnr, Bez und Art
                            'nicht bei Schlüssel
                            If Trim(vsTable(i, 3)) = "" AndAlso Trim(vsTable(i, S_ZylinderNr)) = "" AndAlso Trim(vsTable(i, S_ZylinderName)) = "" Then
                                Exit For
                            End If
                            ' Only rows with a cylinder number are processed. A row with text only
                            ' in column 3 or 6 is passed over without ending the loop.
                            If Trim(vsTable(i, S_ZylinderNr)) <> "" Then
                                If question_zyl = "Ja" Or question_zyl = "Nein" Then
                                    question_zyl = ""
                                ElseIf question_zyl = "Alle" Then
                                    question_zyl = "Alle"
                                End If
                                Zylinder = Trim(vsTable(i, S_ZylinderNr))
                                Dim s As String = "select zylinder_nr from t_schlm_zylinder where zylinder_nr='" & Zylinder.Replace("'", "''") & "' and anlagen_Id=" & m_SAId
                                Dim dt As DataTable = m_ds.RunQuery(s)
                                Dim doppelte As Boolean = False
                                'Zylinder schon vorhanden
                                If dt.Rows.Count > 0 Then
                                    If chkDoppelteZylinder.Checked Then
                                        ' The LIKE search finds earlier suffixed copies, and
                                        ' "order by id desc" picks the one inserted most recently.
                                        ' For example, if "A1" exists and the newest match is
                                        ' "A1", the separator and 2, the new number is "A1", the
                                        ' separator and 3. If no suffixed copy exists, the suffix
                                        ' is 1.
                                        s = "select zylinder_nr from t_schlm_zylinder where zylinder_nr  like '" & Zylinder.Replace("'", "''") & m_ZylinderTrennzeichen & "%' and anlagen_id=" & m_SAId & " order by id desc "
                                        Dim dt2 As DataTable = m_ds.RunQuery(s)
                                        If dt2.Rows.Count > 0 Then
                                            Dim parts() As String = dt2.Rows(0)("zylinder_nr").ToString.Split(m_ZylinderTrennzeichen)
                                            If parts.Length > 1 Then
                                                Zylinder = Zylinder & m_ZylinderTrennzeichen & CDbl(parts(parts.Length - 1)) + 1
                                            End If
                                        Else
                                            Zylinder = Zylinder & m_ZylinderTrennzeichen & "1"
                                        End If
                                        doppelte = True
                                    End If
                                End If
                                ' An existing cylinder outside duplicate mode is only logged and
                                ' never inserted again. Unless a sticky answer is active, "Nein"
                                ' marks it as not inserted.
                                If dt.Rows.Count > 0 And Not doppelte Then
                                    If question_zyl <> "Alle" And question_zyl <> "Keine" Then question_zyl = "Nein"
                                    WriteToProgressbar(pbf, "Zylinder " & Zylinder & " bereits vorhanden")
                                Else
                                    ' An empty cylinder name is stored as "_".
                                    Zyl_Bez = vsTable(i, S_ZylinderName)
                                    If Zyl_Bez = "" Then
                                        Zyl_Bez = "_"
                                    End If
                                    Dim tmpAnz As Integer
                                    ' Assigning the cell to an Integer converts it. An empty cell
                                    ' becomes 0, and non-numeric text throws and ends in the
                                    ' Catch.
                                    tmpAnz = vsTable(i, S_ZylinderAnzahl)         'Anzahl holen um sie auf 0 zu prüfen
                                    'prüfen ob es überhaupt eine Zahl ist
                                    If IsNumeric(tmpAnz) And Not tmpAnz <= 0 Then
                                        Zyl_Anz = tmpAnz
                                    ElseIf tmpAnz = 0 Or question_zyl = "Keine" Then
                                        WriteToProgressbar(pbf, "Zylinder " & Zylinder & " Anzahl = 0")
                                        If question_zyl = "Keine" Then
                                            Zyl_Anz = vsTable(i, 5)
                                        End If
                                        If question_zyl = "Alle" Then
                                            Zyl_Anz = 1
                                        ElseIf question_zyl = "Keine" And Zyl_Anz = 0 Or question_zyl = "Keine" And Zyl_Anz >= 1 Then
                                        Else
                                            ' Yes gives count 1 for this cylinder only. OK sets
                                            ' "Alle", count 1 now and for later zero counts. No
                                            ' sets "Nein" and the cylinder is not inserted. Ignore
                                            ' sets "Keine", inserts with 0 and stops asking. Abort
                                            ' stops the import, and Finally rolls back the rows already
                                            ' written and closes the connection.
                                            Dim frmFrage As Form = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Zylinder darf nicht 0 sein(Zylindername:" & Zyl_Bez & " (" & Zylinder & "))!")
                                            frmFrage.TopMost = True
                                            ' GetHicon creates an unmanaged icon handle.
                                            ' DestroyIcon releases it after the dialog has closed.
                                            Dim hFrageIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
                                            frmFrage.Icon = System.Drawing.Icon.FromHandle(hFrageIcon)
                                            frmFrage.StartPosition = FormStartPosition.CenterParent
                                            frmFrage.Text = "Anzahl ändern..."
                                            frmFrage.ShowDialog(Me)
                                            frmFrage.Dispose()
                                            DestroyIcon(hFrageIcon)
                                            If frmFrage.DialogResult = DialogResult.Yes Then
                                                question_zyl = "Ja"
                                                Zyl_Anz = 1
                                            ElseIf frmFrage.DialogResult = DialogResult.OK Then
                                                question_zyl = "Alle"
                                                Zyl_Anz = 1
                                            ElseIf frmFrage.DialogResult = DialogResult.No Then
                                                question_zyl = "Nein"
                                                Zyl_Anz = 0
                                            ElseIf frmFrage.DialogResult = DialogResult.Ignore Then
                                                question_zyl = "Keine"
                                                Zyl_Anz = 0
                                            ElseIf frmFrage.DialogResult = DialogResult.Abort Then
                                                MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.Information)
                                                ImpExcelSchliessen()
                                                Return
                                            End If
                                        End If
                                    End If

                                    'Daten in die DB übertragen
                                    Art = vsTable(i, S_Art)
                                    ' A rejected cylinder number, name or Art stops the whole
                                    ' import. Excel is closed without saving, and Finally rolls
                                    ' back everything written so far, including the deletion.
                                    If Not SmMain.sonderzeichen(Zylinder, "Zylindernummer") OrElse Not SmMain.sonderzeichen(Zyl_Bez, "Zylindername") OrElse Not SmMain.sonderzeichen(Art, "Art") Then
                                        MsgBox("Abbruch aufgrund von Sonderzeichen im Zylindernamen oder in der Zylindernummer", MsgBoxStyle.Exclamation)
                                        WriteToProgressbar(pbf, "Sonderzeichen im Zylindernamen " & Zylinder)
                                        ImpExcelSchliessen()
                                        Return

                                    End If
                                    ' In "Keine" mode the cylinder is still inserted, with the
                                    ' count from the cell.
                                    If Trim(Zylinder) <> "" And question_zyl <> "Nein" Then
                                        insert_zylinder(Zylinder, Zyl_Bez, Zyl_Anz, Art, H_Master, H_Kind_Master)
                                    End If
                                End If
                                ' abfrage_zylinder_lookupwerte is given the trimmed Art of the
                                ' row.
                                If question_zyl = "Ja" Or question_zyl = "Alle" Or Zyl_Anz >= 1 Or question_zyl = "" Then
                                    Art = vsTable(i, S_Art)
                                    abfrage_zylinder_lookupwerte(Trim(Art), "", "", "")
                                End If

                                ' Key columns are scanned from column 8 up to the first column
                                ' whose key number in row 3 is empty.
                                For j = R_SchliessGrType To kl
                                    'Überprüfung, ob Zeile noch jemals irgendeine zu importierende Angabe enthält
                                    If Trim(vsTable(R_SchluesselZeile, j)) = "" Then
                                        Exit For
                                    End If
                                    iKeys = 0
                                    H_SchluesselNr = Trim(vsTable(R_SchluesselZeile, j))
                                    'With die Schliessung
                                    If Not schluesselAngelegt Then
                                        If question_schl = "Ja" Or question_schl = "Nein" Then
                                            question_schl = ""
                                        ElseIf question_schl = "Alle" Then
                                            question_schl = "Alle"
                                        End If
                                        ' Row 2 holds the key count, and an empty cell counts as
                                        ' 2. For example, "3" creates the key with count 3, and
                                        ' "0" takes the ask path. Non-numeric text fails the
                                        ' Integer conversion, and the Catch reports it.
                                        Dim Group_Schl_Type As Integer = 2
                                        If Trim(vsTable(R_SchlOderSchlGr, j)) <> "" Then
                                            Group_Schl_Type = Trim(vsTable(R_SchlOderSchlGr, j))
                                        End If
                                        If Group_Schl_Type = 0 Or question_schl = "Keine" Then
                                            If question_schl = "Keine" Then
                                                If Trim(vsTable(R_SchlOderSchlGr, j)) <> "" Then    'Schlüssel prüfen
                                                    iKeys = vsTable(R_SchlOderSchlGr, j)
                                                End If
                                            End If
                                            ' "Alle" gives 1 without asking. "Keine" keeps the
                                            ' count read from row 2, usually 0, so the key is only
                                            ' logged and not inserted.
                                            If question_schl = "Alle" Then
                                                iKeys = 1
                                            ElseIf question_schl = "Keine" Then
                                            ElseIf question_schl = "Keine" And iKeys = 0 Or question_schl = "Keine" And iKeys >= 1 Then
                                            Else
                                                Dim frmFrage As Form = New MsgBoxJaAlleNeinKeine(m_ds, "Die Anzahl der Schlüssel darf nicht 0 sein!")
                                                frmFrage.TopMost = True
                                                Dim hFrageIcon As IntPtr = My.Resources.PlugInIcon.GetHicon
                                                frmFrage.Icon = System.Drawing.Icon.FromHandle(hFrageIcon)
                                                frmFrage.StartPosition = FormStartPosition.CenterParent
                                                frmFrage.Text = "Anzahl ändern..."
                                                frmFrage.ShowDialog(Me)
                                                frmFrage.Dispose()
                                                DestroyIcon(hFrageIcon)
                                                If frmFrage.DialogResult = DialogResult.Yes Then
                                                    question_schl = "Ja"
                                                    iKeys = 1
                                                ElseIf frmFrage.DialogResult = DialogResult.OK Then
                                                    question_schl = "Alle"
                                                    iKeys = 1
                                                ElseIf frmFrage.DialogResult = DialogResult.No Then
                                                    question_schl = "Nein"
                                                    iKeys = 0
                                                ElseIf frmFrage.DialogResult = DialogResult.Ignore Then
                                                    question_schl = "Keine"
                                                    iKeys = 0
                                                ElseIf frmFrage.DialogResult = DialogResult.Abort Then
                                                    MsgBox("Abbruch durch Benutzer!", MsgBoxStyle.Information)
                                                    ImpExcelSchliessen()
                                                    Return
                                                End If
                                            End If
                                        Else
                                            ' A non-zero count from row 2 is used directly. The
                                            ' state becomes "Ja" unless "Alle" is already set.
                                            If question_schl <> "Alle" Then
                                                question_schl = "Ja"
                                            End If
                                            iKeys = Group_Schl_Type
                                        End If
                                        If question_schl = "Ja" Or question_schl = "Alle" Or iKeys >= 1 Then
                                            'Im Generalschlüssel der Schliessung prüfen ob Schlüssel schon vorhanden ist
                                            Dim sSchl As String = "select schluessel_nr from t_schlm_schluessel where schluessel_nr='" & H_SchluesselNr.Replace("'", "''") & "' and anlagen_id=" & m_SAId
                                            'Schlüssel schon vorhanden
                                            If m_ds.RunQuery(sSchl).Rows.Count > 0 Then
                                                WriteToProgressbar(pbf, "Schlüssel " & H_SchluesselNr & " bereits vorhanden")
                                            Else
                                                ' The key name comes from row 1 of the same column.
                                                H_SchluesselBez = Trim(vsTable(R_SchluesselBez, j))
                                                'Daten in die DB übertragen
                                                If Not SmMain.sonderzeichen(H_SchluesselNr, "Schlüsselnummer") OrElse Not SmMain.sonderzeichen(H_SchluesselBez, "Schlüsselname") Then
                                                    MsgBox("Abbruch aufgrund von Sonderzeichen im Schlüsselnamen oder Schlüsselnummer.", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel)
                                                    WriteToProgressbar(pbf, "Im Schlüsselnamen oder Schlüsselnummer befindet sich ein Sonderzeichen (" & H_SchluesselNr & ")")
                                                    ImpExcelSchliessen()
                                                    Return
                                                End If
                                                If IsNumeric(iKeys) And iKeys > 0 Then
                                                    insert_schluessel(H_SchluesselNr, H_SchluesselBez, iKeys, m_SAId, m_HerstellerId)
                                                Else
                                                    WriteToProgressbar(pbf, "Schlüssel " & H_SchluesselNr & " Anzahl = 0")
                                                End If
                                            End If
                                        End If
                                        ' Stores the count decided for this column so that later
                                        ' cylinder rows reuse it through the ElseIf below.
                                        iKeysSpalte(j) = iKeys
                                    ElseIf Trim(vsTable(R_SchlOderSchlGr, j)) <> String.Empty AndAlso (vsTable(R_SchlOderSchlGr, j) = 0 Or (question_schl = "Keine")) Then
                                        ' Later rows keep the count decided for this key on the
                                        ' first row.
                                        iKeys = iKeysSpalte(j)
                                    Else        'Schlüsselzuweisung mit 1 übernehmen
                                        ' Columns whose row 2 is empty or holds a non-zero count
                                        ' count as 1 on later rows. For example, a "3" in row 2
                                        ' gives iKeys = 1 here, which is enough to allow
                                        ' assignments.
                                        iKeys = 1
                                    End If

                                    'Überprüfung ob Zylinder ein X enthält, dann Schlüssel übertragen
                                    If iKeys >= 1 And Zyl_Anz >= 1 Then
                                        ' Only an "X" or "x" in the cell marks an assignment.
                                        ' Other content is ignored.
                                        If vsTable(i, j) = "X" Or vsTable(i, j) = "x" Then
                                            'Datensatz in DB übertragen
                                            If H_SchluesselNr <> "" And Zylinder <> "" Then                  'Schlüsselzuweisung speichern
                                                insert_zuweisung(H_SchluesselNr, Zylinder)
                                            End If
                                        End If
                                    End If
                                Next j
                                ' Set after the first cylinder row, so keys are never inserted
                                ' twice from the same sheet.
                                schluesselAngelegt = True
                            End If
                        Next i
                    Next
                    ' The commit comes only after every checked sheet is done. An abort on a later
                    ' sheet therefore discards the earlier sheets as well.
                    m_ds.CommitTransaction()
                    command.Dispose()
                    command = Nothing
                    m_ds.CloseConnection()
                    MsgBox("Import war erfolgreich.", MsgBoxStyle.Information)
                    ' Only the active workbook is closed, and it is saved before Excel quits.
                    Exl.ActiveWorkbook.Close(SaveChanges:=True)
                    Exl.Quit()
                    Exl = Nothing
                End If
            Else
                MsgBox("Bitte wählen sie ein File aus!", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' The Catch only reports the error and closes Excel. Undoing the database changes is
            ' left to Finally.
            MsgBox("Fehler beim Schließplanimport" & ex.Message, MsgBoxStyle.Critical)
            If Not Exl Is Nothing Then
                If Not Exl.ActiveWorkbook Is Nothing Then
                    Exl.ActiveWorkbook.Close()
                End If
                Exl.Quit()
                Exl = Nothing
            End If
        Finally
            ' Also runs after Return on the abort paths, which are rolled back, and after the
            ' close on success.
            m_ds.RollbackTransaction()
            If Not m_ds Is Nothing Then
                m_ds.CloseConnection()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closes the active workbook without saving and quits Excel. The abort paths call it just
    ''' before Return, after which Finally rolls back the transaction.
    ''' </summary>
    Private Sub ImpExcelSchliessen()
        If Not Exl Is Nothing Then
            If Not Exl.ActiveWorkbook Is Nothing Then
                Exl.ActiveWorkbook.Close(SaveChanges:=False)
            End If
            Exl.Quit()
            Exl = Nothing
        End If
    End Sub

End Class
