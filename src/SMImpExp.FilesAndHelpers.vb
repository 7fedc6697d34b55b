' Handles the file-picking buttons of the import/export form and holds the database helpers that
' the import code relies on. Each picker stores the chosen path in its own text box, clears the
' paths of competing sources and fills a sheet selector. The first picker fills cbExcelImport with
' sheet numbers. The other pickers fill CheckedListBox1, either with sheet names read through
' EPPlus or with "Blatt" labels counted through an Excel automation instance held in Exl. The
' insert helpers write keys, cylinders and key/cylinder assignments for m_SAId through m_ds and
' log each new row with DBLayer.InsertHistorieErweitert; delete_SA removes the rows of m_SAId from
' seven tables.
Imports TORTERIO.XMLStructure
Imports OfficeOpenXml
Imports System.IO

Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form

#Region "Form Handling"

    ''' <summary>
    ''' Picks the main import workbook and offers its sheets by number. Excel is started only to
    ''' count the sheets and is shut down again before the handler returns.
    ''' </summary>
    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        Try
            Dim ofd As New OpenFileDialog
            ofd.Filter = "Excel 97-2003|*.xls|Excel|*.xlsx"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                tbImport.Text = ofd.FileName
                cbExcelImport.Visible = True
                lbExcelImport.Visible = True
                lbExcelsheet.Visible = False

                ' Only one import source is kept at a time, so the two other import paths are
                ' blanked.
                tbKabaImport.Text = ""
                tbEVVAImport.Text = ""

                ' GetObject with an empty path and a class name starts a new Excel instance rather
                ' than attaching to a running one; the field Exl holds it until Quit below.
                Exl = GetObject("", "Excel.Application")
                Exl.Visible = False
                Exl.Workbooks.Open(tbImport.Text)

                ' Blätter in Combobox laden
                Dim z As Integer

                z = Exl.ActiveWorkbook.Sheets.Count
                cbExcelImport.Items.Clear()
                For i As Integer = 1 To z
                    cbExcelImport.Items.Add(i)
                Next
                ' A workbook with one sheet gets item 1 preselected and the combo locked, so the
                ' user cannot pick a sheet that does not exist; with three sheets the items are 1,
                ' 2, 3 and 1 is preselected.
                If z = 1 Then
                    cbExcelImport.SelectedItem = 1
                    cbExcelImport.Enabled = False
                Else
                    cbExcelImport.Enabled = True
                    cbExcelImport.SelectedItem = 1
                End If

                ' Closing, quitting and releasing Exl here keeps no Excel process or file lock
                ' alive between picking the file and running the import.
                Exl.ActiveWorkbook.Close()
                Exl.Quit()
                Exl = Nothing
            End If
        Catch ex As Exception
            ' On any failure ImpExcelSchliessen is called before the path is cleared, so a
            ' half-opened Exl from the try block is handed off there.
            ImpExcelSchliessen()
            tbImport.Text = ""
            MsgBox("Fehler beim Laden der Excel-Datei. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Only records the target path and hides the sheet-selection controls; no workbook is opened
    ''' here.
    ''' </summary>
    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim ofd As New OpenFileDialog

        ofd.Filter = "Excel 97-2003|*.xls|Excel|*.xlsx"
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            tbExport.Text = ofd.FileName
            lbExcelsheet.Visible = False
            cbExcelImport.Visible = False
            lbExcelImport.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Reads sheet names through EPPlus without starting Excel, so only .xlsx is offered in the
    ''' filter.
    ''' </summary>
    Private Sub cmdKabaImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKabaImport.Click
        Try
            Dim ofd As New OpenFileDialog

            ofd.Filter = "Excel|*.xlsx"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                tbKabaImport.Text = ofd.FileName
                lbExcelsheet.Visible = True
                cbExcelImport.Visible = False
                lbExcelImport.Visible = False

                tbEVVAImport.Text = ""
                tbImport.Text = ""

                Using excelPackage As New ExcelPackage(New FileInfo(tbKabaImport.Text))

                    Dim z As Integer

                    z = excelPackage.Workbook.Worksheets.Count
                    CheckedListBox1.Items.Clear()

                    ' The loop indexes worksheets from 1 to Count, and each worksheet's real name
                    ' becomes one checklist entry.
                    For i As Integer = 1 To z
                        CheckedListBox1.Items.Add(excelPackage.Workbook.Worksheets(i).Name)
                    Next

                    ' The first sheet is checked by default, so an import without user choice
                    ' still has one sheet selected.
                    CheckedListBox1.SetItemChecked(0, True)

                End Using

            End If
        Catch ex As Exception
            ' Unlike the neighbouring handlers, the chosen path is left in the text box when
            ' listing the sheets fails.
            MsgBox("Fehler beim Laden der Übersicht/KABA", vbExclamation)
        End Try
    End Sub

    Private Sub cmdEVVAImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEVVAImport.Click
        Try
            Dim ofd As New OpenFileDialog

            ofd.Filter = "Excel|*.xlsx"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                tbEVVAImport.Text = ofd.FileName
                lbExcelsheet.Visible = True
                cbExcelImport.Visible = False
                lbExcelImport.Visible = False

                tbKabaImport.Text = ""
                tbImport.Text = ""

                Using excelPackage As New ExcelPackage(New FileInfo(tbEVVAImport.Text))

                    Dim z As Integer

                    z = excelPackage.Workbook.Worksheets.Count
                    CheckedListBox1.Items.Clear()

                    For i As Integer = 1 To z
                        CheckedListBox1.Items.Add(excelPackage.Workbook.Worksheets(i).Name)
                    Next

                    CheckedListBox1.SetItemChecked(0, True)

                End Using

            End If
        Catch ex As Exception
            ' The path is blanked on failure so that a workbook whose sheets could not be listed
            ' is not left as the import source.
            tbEVVAImport.Text = ""
            MsgBox("Fehler beim Laden der Übersicht/EVVA", vbExclamation)
        End Try
    End Sub

    Private Sub cmdSchachmayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchachmayer.Click
        Try
            Dim ofd As New OpenFileDialog

            ofd.Filter = "Excel 97-2003|*.xls|Excel|*.xlsx"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                tbSchachmayer.Text = ofd.FileName
                lbExcelsheet.Visible = True
                cbExcelImport.Visible = False
                lbExcelImport.Visible = False

                tbKabaImport.Text = ""
                tbImport.Text = ""

                ' Excel automation is used here instead of EPPlus so that .xls files can be
                ' counted too; sheet names are not read, only the count.
                Exl = GetObject("", "Excel.Application")
                Exl.Workbooks.Open(tbSchachmayer.Text)

                Dim z As Integer

                z = Exl.ActiveWorkbook.Sheets.Count
                CheckedListBox1.Items.Clear()
                For i As Integer = 1 To z
                    ' Entries are placeholders "Blatt1", "Blatt2", … numbered by position, not the
                    ' workbook's sheet names.
                    CheckedListBox1.Items.Add("Blatt" & i)
                Next

                CheckedListBox1.SetItemChecked(0, True)
                Exl.ActiveWorkbook.Close()
                Exl.Quit()
                Exl = Nothing

            End If
        Catch ex As Exception
            ImpExcelSchliessen()
            MsgBox("Fehler beim Import der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdEVVASonder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEVVASonder.Click
        Try
            Dim ofd As New OpenFileDialog

            ofd.Filter = "Excel 97-2003|*.xls|Excel|*.xlsx"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                tbEvvSonder.Text = ofd.FileName
                lbExcelsheet.Visible = True
                cbExcelImport.Visible = False
                lbExcelImport.Visible = False

                tbKabaImport.Text = ""
                tbImport.Text = ""

                Exl = GetObject("", "Excel.Application")
                Exl.Workbooks.Open(tbEvvSonder.Text)

                Dim z As Integer

                z = Exl.ActiveWorkbook.Sheets.Count
                CheckedListBox1.Items.Clear()
                For i As Integer = 1 To z
                    CheckedListBox1.Items.Add("Blatt" & i)
                Next

                CheckedListBox1.SetItemChecked(0, True)
                Exl.ActiveWorkbook.Close()
                Exl.Quit()
                Exl = Nothing

            End If
        Catch ex As Exception
            ImpExcelSchliessen()
            MsgBox("Fehler beim Import der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Same sheet counting as the two handlers above, but only tbImport is cleared, so the paths of
    ''' other sources stay set.
    ''' </summary>
    Private Sub cmdFreierImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFreierImport.Click
        Try
            Dim ofd As New OpenFileDialog

            ofd.Filter = "Excel 97-2003|*.xls|Excel|*.xlsx"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                tbFreierImport.Text = ofd.FileName
                lbExcelsheet.Visible = True
                cbExcelImport.Visible = False
                lbExcelImport.Visible = False

                tbImport.Text = ""

                Exl = GetObject("", "Excel.Application")
                Exl.Workbooks.Open(tbFreierImport.Text)

                Dim z As Integer

                z = Exl.ActiveWorkbook.Sheets.Count
                CheckedListBox1.Items.Clear()
                For i As Integer = 1 To z
                    CheckedListBox1.Items.Add("Blatt" & i)
                Next

                CheckedListBox1.SetItemChecked(0, True)
                Exl.ActiveWorkbook.Close()
                Exl.Quit()
                Exl = Nothing

            End If
        Catch ex As Exception
            ImpExcelSchliessen()
            MsgBox("Fehler beim Import der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region


#Region "Subs/Functions"

    ''' <summary>
    ''' Asks a yes/no question titled "Import..." and passes back which button was pressed, for the
    ''' caller to branch on.
    ''' </summary>
    Private Function AskImport(ByVal Msg As String) As MsgBoxResult
        Return MsgBox(Msg, vbQuestion + vbYesNo, "Import...")
    End Function

    ''' <summary>
    ''' Removes all rows of m_SAId from keys, cylinders, both assignment tables, both history tables
    ''' and the door/other table. Each statement runs on its own; if one throws, the remaining
    ''' deletes are skipped and the error is shown through LogHandler.ShowError, so earlier tables
    ''' may already be empty.
    ''' </summary>
    Private Sub delete_SA()
        Try
            Dim SQL As String
            SQL = "delete from t_schlm_schluessel where anlagen_id=" & m_SAId
            m_ds.ExcecuteNonQuery(SQL)

            SQL = "delete from t_schlm_zylinder where anlagen_id=" & m_SAId
            m_ds.ExcecuteNonQuery(SQL)

            SQL = "delete from t_schlm_zuweisung_zylinder where anlagen_id=" & m_SAId
            m_ds.ExcecuteNonQuery(SQL)

            SQL = "delete from t_schlm_zuweisung_personal where anlagen_id=" & m_SAId
            m_ds.ExcecuteNonQuery(SQL)

            ' This history table keys the id in column anlagenid, without the underscore used by
            ' the other tables.
            SQL = "delete from t_schlm_historie_erweitert where anlagenid=" & m_SAId
            m_ds.ExcecuteNonQuery(SQL)

            SQL = "delete from t_schlm_historie where anlagen_id=" & m_SAId
            m_ds.ExcecuteNonQuery(SQL)

            SQL = "delete from T_SCHLM_ZUWEISUNG_TUER_SONST where anlagen_id=" & m_SAId
            m_ds.ExcecuteNonQuery(SQL)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SMImpExp), "Fehler beim Löschen der Schließanlage" & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a key/cylinder assignment only when that pair does not yet exist for m_SAId, so a
    ''' repeated pair from the sheet leaves one row and writes no second history entry.
    ''' </summary>
    Private Sub insert_zuweisung(ByVal KeyNr As String, ByVal ZylNr As String)

        Try
            Dim tmpStr As String
            ' Single quotes in the numbers are doubled so that a value like O'1 stays inside its
            ' SQL string literal.
            tmpStr = "select schluessel_nr from t_schlm_zuweisung_zylinder where schluessel_nr='" & Replace(KeyNr, "'", "''") & "' and zylinder_nr='" & Replace(ZylNr, "'", "''") & "' and anlagen_id=" & m_SAId
            Dim dtHelp As DataTable
            dtHelp = m_ds.RunQuery(tmpStr)
            If dtHelp.Rows.Count = 0 Then
                Dim SQL As String
                SQL = "insert into t_schlm_zuweisung_zylinder(schluessel_nr,zylinder_nr,anlagen_id) values('" & Replace(KeyNr, "'", "''") & "','" & Replace(ZylNr, "'", "''") & "'," & m_SAId & ")"
                m_ds.ExcecuteNonQuery(SQL)
                DBLayer.InsertHistorieErweitert(m_ds, CType(m_SAId, Integer), "Zylinder/Schlüssel", "Zuweisung", ZylNr, KeyNr, "", "")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Zuweisung(Schlüssel/Zylinder)", MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one cylinder under m_SAId and the class field m_HerstellerId, then logs it as new in
    ''' the history.
    ''' </summary>
    Private Sub insert_zylinder(ByVal ZylNr As String, ByVal ZylName As String, _
                                ByVal ZylAnzahl As String, ByVal zylArt As String, _
                                ByVal zylSystem As String, ByVal zylLaenge As String)

        Try
            Dim SQL As String
            ' The count arrives as text and is parsed with invariant culture, so "2.5" gives 2.5
            ' while "2,5" throws; the catch then shows the message and nothing is inserted.
            Dim anzahl As Decimal = Decimal.Parse(ZylAnzahl, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
            SQL = "insert into t_schlm_zylinder(zylinder_nr,zyl_name,zyl_anzahl,anlagen_id,zylinderart,hersteller_id,ZYLINDERSYSTEM,ZYLINDERLAENGE)"
            ' Writing the number back with invariant culture keeps a dot as decimal separator in
            ' the SQL, whatever the user's locale.
            SQL = SQL & " values('" & Replace(ZylNr, "'", "''") & "','" & Replace(ZylName, "'", "''") & "'," & anzahl.ToString(Globalization.CultureInfo.InvariantCulture) & "," & m_SAId & ",'" & Replace(zylArt, "'", "''") & "'," & m_HerstellerId & ",'" & Replace(zylSystem, "'", "''") & "','" & Replace(zylLaenge, "'", "''") & "')"
            m_ds.ExcecuteNonQuery(SQL)
            DBLayer.InsertHistorieErweitert(m_ds, CType(m_SAId, Integer), "Zylinder", "Neu", ZylNr, "", "", "")
        Catch ex As Exception
            MsgBox("Fehler beim Speichern des Zylinders!" & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Shorthand for the overload below with an empty Art.
    ''' </summary>
    Private Sub insert_schluessel(ByVal KeyNr As String, ByVal KeyName As String, ByVal KeyAnzahl As Integer, ByVal m_SAId As Integer, ByVal m_HerstellerId As Integer)
        insert_schluessel(KeyNr, KeyName, KeyAnzahl, m_SAId, m_HerstellerId, "")
    End Sub

    ''' <summary>
    ''' The parameters m_SAId and m_HerstellerId shadow the class fields of the same names, so the
    ''' passed values, not the fields, go into the row and the history.
    ''' </summary>
    Private Sub insert_schluessel(ByVal KeyNr As String, ByVal KeyName As String, ByVal KeyAnzahl As Integer, ByVal m_SAId As Integer, ByVal m_HerstellerId As Integer, ByVal Art As String)

        Try
            Dim SQL As String
            SQL = "insert into t_schlm_schluessel(schluessel_nr,schl_name,schl_anzahl,anlagen_id,hersteller_id,art) values('" & Replace(KeyNr, "'", "''") & "','" & Replace(KeyName, "'", "''") & "'," & KeyAnzahl & "," & m_SAId & "," & m_HerstellerId & ",'" & Replace(Art, "'", "''") & "')"
            m_ds.ExcecuteNonQuery(SQL)
            DBLayer.InsertHistorieErweitert(m_ds, m_SAId, "Schlüssel", "Neu", "", KeyNr, "", "")
        Catch ex As Exception
            MsgBox("Fehler beim Speichern des Schlüssel!" & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Appends a line to the progress window's message box and scrolls to the end. An empty text
    ''' only scrolls and repaints. With "A" already shown and "B" passed, the box reads "A",
    ''' newline, "B". Refresh repaints at once, so messages appear during a long loop on the UI
    ''' thread. Any error is swallowed so progress output never stops an import.
    ''' </summary>
    Public Shared Sub WriteToProgressbar(ByVal tformProgress As FProgress, ByVal tbText As String)
        Try
            If tbText <> String.Empty Then
                If tformProgress.tbMeldung.Text = String.Empty Then
                    tformProgress.tbMeldung.Text = tbText
                Else
                    tformProgress.tbMeldung.Text = tformProgress.tbMeldung.Text & "" & vbNewLine & tbText
                End If
            End If
            tformProgress.tbMeldung.SelectionStart = tformProgress.tbMeldung.Text.Length
            tformProgress.tbMeldung.ScrollToCaret()
            tformProgress.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Maps a single capital column letter to its 1-based number, "A" to 1 through "O" to 15.
    ''' Lowercase letters, "AA" or any letter after O match no line and return 0, the Integer
    ''' default.
    ''' </summary>
    Public Shared Function GetSpaltennummer(ByVal Spaltenname As String) As Integer
        Try
            If Spaltenname = "A" Then Return 1
            If Spaltenname = "B" Then Return 2
            If Spaltenname = "C" Then Return 3
            If Spaltenname = "D" Then Return 4
            If Spaltenname = "E" Then Return 5
            If Spaltenname = "F" Then Return 6
            If Spaltenname = "G" Then Return 7
            If Spaltenname = "H" Then Return 8
            If Spaltenname = "I" Then Return 9
            If Spaltenname = "J" Then Return 10
            If Spaltenname = "K" Then Return 11
            If Spaltenname = "L" Then Return 12
            If Spaltenname = "M" Then Return 13
            If Spaltenname = "N" Then Return 14
            If Spaltenname = "O" Then Return 15
        Catch ex As Exception

        End Try
    End Function
#End Region

End Class
