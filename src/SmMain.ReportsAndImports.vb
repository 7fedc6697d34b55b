' Menu and button handlers of the main plug-in control for key management: they open history and
' search windows, open per-person key dialogs, print person-related key reports, and import
' cylinder-to-door assignments from a spreadsheet. The dialog and report handlers share one
' pattern: an FAuswahl dialog runs a SQL list query and returns the chosen key as a string, and an
' empty string ends the handler. After a key dialog closes, the key and person lists are refilled
' and the selected locking facility is published through m_DataProvider. The two imports drive
' Excel through COM late binding, match each row to an open area record by door number, and insert
' into T_SCHLM_ZUWEISUNG_TUER_SONST. Each handler catches its errors and shows them through
' LogHandler.ShowError.
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL.Exceptions
Imports TORTERIO.BLL

Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.XMLStructure.XMLStruct
Imports TORTERIO.BLL.Histories
Imports System.Data.SqlClient

Partial Public Class SmMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    'für Veröffentlichung

    Private Sub cmnuBerichtSchlPers_Click(sender As System.Object, e As System.EventArgs) Handles cmnuBerichtSchlPers.Click
        ' Opens FHistorie non-modally with the data source, security policy and plug-in manager,
        ' so the handler returns at once while the form stays open.
        Dim nFrm As FHistorie
        nFrm = New FHistorie(m_datasource, m_SecPolicy, m_PlugInManager)
        nFrm.StartPosition = FormStartPosition.CenterParent
        nFrm.Show()
    End Sub

    ''' <summary>
    ''' Opens the room history window kept in the tHistorie field and gives it the plug-in icon; any
    ''' failure while building or showing it is reported instead of propagated.
    ''' </summary>
    Private Sub cmnuRaumhistorie_Click(sender As System.Object, e As System.EventArgs) Handles cmnuRaumhistorie.Click
        Try
            tHistorie = New FRaumhistorie(m_datasource)
            Using bmpIcon As System.Drawing.Bitmap = My.Resources.PlugInIcon
                ' GetHicon creates a native icon handle that the managed bitmap does not own, so
                ' it has to be released explicitly with DestroyIcon.
                Dim hIcon As IntPtr = bmpIcon.GetHicon()
                Using icoTemp As System.Drawing.Icon = System.Drawing.Icon.FromHandle(hIcon)
                    ' Icon.FromHandle does not take ownership of the handle, so the clone gives
                    ' the window an icon that stays valid after icoTemp is disposed and the handle
                    ' is destroyed below.
                    tHistorie.Icon = CType(icoTemp.Clone(), System.Drawing.Icon)
                End Using
                ' Releases the native handle; without it each opening of the window would leak one
                ' GDI handle.
                DestroyIcon(hIcon)
            End Using
            tHistorie.Show()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Öffnen des Fenster " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a current person and opens the key view for that person, then refreshes
    ''' the lists and publishes.
    ''' </summary>
    Private Sub cmdAusgabe_Click(sender As System.Object, e As System.EventArgs) Handles cmdAusgabe.Click
        Try
            Dim strSQL As String = "select pnr,rtrim(ident) as ident,dstnrzk,eindat,'0' as IsFirma from t_fms_person" & vbNewLine
            ' Keeps a person only if ausdat is blank or, converted by dbo.FromX8Date_DDMMYYYY,
            ' lies at or after the current time; the next line tests pensdt the same way, so both
            ' conditions must hold.
            strSQL = strSQL & " where (rtrim(ISNULL(ausdat, '')) = '' or dbo.FromX8Date_DDMMYYYY(ausdat) >= GETDATE()) " & vbNewLine
            strSQL = strSQL & " and (rtrim(ISNULL(pensdt, '')) = '' or dbo.FromX8Date_DDMMYYYY(pensdt) >= GETDATE())" & vbNewLine
            strSQL = strSQL & "order by ident"

            ' Grid columns for the selection dialog, each bound to a field of the query above;
            ' only the name column fills the remaining width.
            Dim spalten As New dtSpalten()
            spalten.AddNeueSpalte("colPNR", "PNR", "pnr", 80, DataGridViewAutoSizeColumnMode.None)
            spalten.AddNeueSpalte("colIdent", "Name", "ident", 180, DataGridViewAutoSizeColumnMode.Fill)
            spalten.AddNeueSpalte("colDstnrzk", "Dienststelle", "dstnrzk", 100, DataGridViewAutoSizeColumnMode.None)
            spalten.AddNeueSpalte("colEindat", "Eintrittsdatum", "eindat", 80, DataGridViewAutoSizeColumnMode.None)

            ' "pnr" is the field whose value the dialog hands back, and AsString makes
            ' AuswahlString return it as text.
            Dim AWahl As New FAuswahl(m_datasource, "Personenauswahl", My.Resources.PlugInIcon, "Personenauswahl", strSQL, spalten, "pnr")
            AWahl.RueckgabeNumericOrString = EnumRueckgabeNumericOrString.AsString

            AWahl.ShowDialog()

            ' The selection is read before Dispose; an empty string means nothing was chosen and
            ' ends the handler without further queries.
            Dim strPNR As String = AWahl.AuswahlString
            AWahl.Dispose()

            If strPNR = String.Empty Then Return
            ' Only the first returned row is used; if the PNR yields no row, nothing is opened and
            ' the lists are not refreshed.
            Dim dtPerson As DataTable = FMPerson.GetPersonByPNR(m_datasource, strPNR)
            If dtPerson.Rows.Count > 0 Then
                ' Passes ident, the PNR and the facility selected in cbSchliessanlage; the view is
                ' modal, so the refresh below runs only after it closes.
                Dim nView As New FKeysToPerson(m_datasource, dtPerson.Rows(0)("ident"), strPNR, cbSchliessanlage.SelectedValue, m_SecPolicy, True, 0)
                nView.StartPosition = FormStartPosition.CenterParent
                nView.ShowDialog(Me)
                nView.Dispose()
                ' The lists are refilled before publishing for the selected facility with
                ' m_PublishMaxAnzahl, so changes made in the dialog appear and are passed on.
                FillSMSchluesselliste()
                FillSMPersonenliste()
                m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler bei der Ausgabe " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user choose a person or a company that has entries in T_SCHLM_ZUWEISUNG_PERSONAL
    ''' and opens SMPersKeyRueck for it.
    ''' </summary>
    Private Sub cmdRueckgabe_Click(sender As System.Object, e As System.EventArgs) Handles cmdRueckgabe.Click

        Try
            Dim blnIsFirma As Boolean = False
            Dim strSQL As String = ""
            ' PNR is converted to nvarchar(max) so that both halves of the union share a column
            ' type with the company AutoId; IsFirma is 0 for persons and 1 for companies, and
            ' UNION also removes duplicate rows.
            strSQL = strSQL & "select convert(nvarchar(max),PNR) as pnr, IDENT, DSTNRZK, EINDAT, 0 as IsFirma from T_FMS_Person" & vbNewLine
            strSQL = strSQL & "where PNR in (select distinct personal_ID from T_SCHLM_ZUWEISUNG_PERSONAL where PERSONAL_ID is not null)" & vbNewLine
            strSQL = strSQL & "union" & vbNewLine
            ' Companies fill the same five columns: Firma as the name, Ort in place of dstnrzk,
            ' and an empty EINDAT.
            strSQL = strSQL & "select convert(nvarchar(max),AutoId) as PNR, Firma as IDENT, Ort as DSTNRZK, '' as EINDAT, 1 as IsFirma from T_FIRMENVERWALTUNG" & vbNewLine
            strSQL = strSQL & "where AutoId in (Select distinct firmenid from T_SCHLM_ZUWEISUNG_PERSONAL where firmenid Is Not null) order by Ident" & vbNewLine


            Dim spalten As New dtSpalten()
            spalten.AddNeueSpalte("colPNR", "PNR", "pnr", 80, DataGridViewAutoSizeColumnMode.None)
            spalten.AddNeueSpalte("colIdent", "Name", "ident", 180, DataGridViewAutoSizeColumnMode.Fill)
            spalten.AddNeueSpalte("colDstnrzk", "Dienststelle", "dstnrzk", 100, DataGridViewAutoSizeColumnMode.None)
            spalten.AddNeueSpalte("colEindat", "Eintrittsdatum", "eindat", 80, DataGridViewAutoSizeColumnMode.None)

            Dim AWahl As New FAuswahl(m_datasource, "Personenauswahl", My.Resources.PlugInIcon, "Personenauswahl", strSQL, spalten, "pnr")
            AWahl.RueckgabeNumericOrString = EnumRueckgabeNumericOrString.AsString

            AWahl.ShowDialog()

            Dim strPNR As String = AWahl.AuswahlString
            AWahl.Dispose()

            If strPNR = String.Empty Then Return
            ' This lookup is GetPersonByPNRSchl rather than the GetPersonByPNR used for the issue
            ' dialog, and its IsFirma column decides whether the chosen key is treated as a
            ' company id.
            Dim dtPerson As DataTable = FMPerson.GetPersonByPNRSchl(m_datasource, strPNR)

            If dtPerson.Rows.Count > 0 Then
                ' CBool turns the 0/1 IsFirma value into the flag passed to SMPersKeyRueck; the
                ' flag stays False when the column holds 0.
                If CBool(dtPerson.Rows(0)("IsFirma")) Then
                    blnIsFirma = True
                End If
                Dim SMPersonRueck As New SMPersKeyRueck(m_datasource, strPNR, cbSchliessanlage.SelectedValue, blnIsFirma, True, m_SecPolicy)
                With SMPersonRueck
                    ' The user control is wrapped in a fixed-border form and shown modally; the
                    ' surrounding With block adds no member access.
                    Dim Frm As Form = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.Alsavex_24, SMPersonRueck, FormBorderStyle.FixedDialog)
                    Frm.ShowDialog(Me)
                    Frm.Dispose()
                    ' Same refresh-then-publish order as after the issue dialog, and it also runs
                    ' only once the dialog has closed.
                    FillSMSchluesselliste()
                    FillSMPersonenliste()
                    m_DataProvider.PublishIntern(cbSchliessanlage.SelectedValue, m_PublishMaxAnzahl)

                End With
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler bei der Ausgabe " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Picks any person, including ones who have left, and runs the PersonSchluesselHistorie report
    ''' for that PNR.
    ''' </summary>
    Private Sub cmnuBerichtPersSchlHistorie_Click(sender As System.Object, e As System.EventArgs) Handles cmnuBerichtPersSchlHistorie.Click
        Try
            ' Unlike the issue list, this query applies no date filter and adds ausdat as an extra
            ' column.
            Dim strSQL As String = "SELECT pnr, rtrim(ident) AS ident, dstnrzk, eindat, ausdat ,'0' AS IsFirma FROM t_fms_person order by ident"

            Dim spalten As New dtSpalten()
            spalten.AddNeueSpalte("colPNR", "PNR", "pnr", 80, DataGridViewAutoSizeColumnMode.None)
            spalten.AddNeueSpalte("colIdent", "Name", "ident", 180, DataGridViewAutoSizeColumnMode.Fill)
            spalten.AddNeueSpalte("colDstnrzk", "Dienststelle", "dstnrzk", 100, DataGridViewAutoSizeColumnMode.None)
            spalten.AddNeueSpalte("colEindat", "Eintrittsdatum", "eindat", 80, DataGridViewAutoSizeColumnMode.None)
            spalten.AddNeueSpalte("colAusdat", "Austrittsdatum", "ausdat", 80, DataGridViewAutoSizeColumnMode.None)

            Dim AWahl As New FAuswahl(m_datasource, "Personenauswahl", My.Resources.PlugInIcon, "Personenauswahl", strSQL, spalten, "pnr")
            AWahl.RueckgabeNumericOrString = EnumRueckgabeNumericOrString.AsString

            AWahl.ShowDialog()

            Dim strPNR As String = AWahl.AuswahlString
            AWahl.Dispose()

            If strPNR = String.Empty Then Return

            ' A fixed single-entry array passed to FReports unchanged; it does not depend on the
            ' chosen person.
            Dim arrNumbers() As String = {"000000-000-000"}
            Dim strLayoutPath As String = PlugInManager.ReportsPath

            ' The report window gets the layout folder from PlugInManager.ReportsPath, the
            ' "SMDirekt" name, the shared connection and the current user name; the output type is
            ' set to PDF.
            Dim frmReport As FReports = New FReports(strLayoutPath, "SMDirekt", arrNumbers, m_datasource.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, ReportWindowStyle.All, EnumReportAusgabe.PDF)

            ' Attached before RunReport, so the handler is already in place if the event fires
            ' while the report runs.
            AddHandler frmReport.UpdateReportDataSetEvent, AddressOf UpdateReportDataset
            ' The chosen PNR reaches the report as the @PNR parameter instead of being spliced
            ' into SQL text.
            frmReport.SQLParameters.Add("@PNR", strPNR)

            ' Fixes the report and disables picking another, so the window shows only this report
            ' for this person; Show comes before RunReport so the window is visible while it runs.
            frmReport.SelectedReport = "PersonSchluesselHistorie"
            frmReport.SelectReportEnabled = False
            frmReport.Show()
            frmReport.RunReport()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler bei der Ausgabe " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same person selection and report setup as the history handler above, but runs the
    ''' PersonSchluesselinBesitz report.
    ''' </summary>
    Private Sub cmnuBerichtAnlageSchlHistorie_Click(sender As System.Object, e As System.EventArgs) Handles cmnuBerichtAnlageSchlHistorie.Click
        Try
            Dim strSQL As String = "SELECT pnr, rtrim(ident) AS ident, dstnrzk, eindat, ausdat ,'0' AS IsFirma FROM t_fms_person order by ident"
            Dim spalten As New dtSpalten()
            spalten.AddNeueSpalte("colPNR", "PNR", "pnr", 80, DataGridViewAutoSizeColumnMode.None)
            spalten.AddNeueSpalte("colIdent", "Name", "ident", 180, DataGridViewAutoSizeColumnMode.Fill)
            spalten.AddNeueSpalte("colDstnrzk", "Dienststelle", "dstnrzk", 100, DataGridViewAutoSizeColumnMode.None)
            spalten.AddNeueSpalte("colEindat", "Eintrittsdatum", "eindat", 80, DataGridViewAutoSizeColumnMode.None)
            spalten.AddNeueSpalte("colAusdat", "Austrittsdatum", "ausdat", 80, DataGridViewAutoSizeColumnMode.None)

            Dim AWahl As New FAuswahl(m_datasource, "Personenauswahl", My.Resources.PlugInIcon, "Personenauswahl", strSQL, spalten, "pnr")
            AWahl.RueckgabeNumericOrString = EnumRueckgabeNumericOrString.AsString

            AWahl.ShowDialog()

            Dim strPNR As String = AWahl.AuswahlString
            AWahl.Dispose()

            If strPNR = String.Empty Then Return

            Dim arrNumbers() As String = {"000000-000-000"}
            Dim strLayoutPath As String = PlugInManager.ReportsPath
            Dim frmReport As FReports = New FReports(strLayoutPath, "SMDirekt", arrNumbers, m_datasource.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, ReportWindowStyle.All, EnumReportAusgabe.PDF)

            AddHandler frmReport.UpdateReportDataSetEvent, AddressOf UpdateReportDataset
            frmReport.SQLParameters.Add("@PNR", strPNR)

            ' Only the report name differs from the history handler, so changes to the selection
            ' query or parameters need to be made in both.
            frmReport.SelectedReport = "PersonSchluesselinBesitz"
            frmReport.SelectReportEnabled = False
            frmReport.Show()
            frmReport.RunReport()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler bei der Ausgabe " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the facility search modally and disposes it on close; it changes no state of this
    ''' control.
    ''' </summary>
    Private Sub bSchlSuche_Click(sender As System.Object, e As System.EventArgs) Handles bSchlSuche.Click
        Try
            Dim frmS As New FSchliessanlageSuche(m_datasource, m_SecPolicy)
            frmS.ShowDialog()
            frmS.Dispose()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler bei der Ausgabe " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Imports door cylinders from a fixed spreadsheet path after a yes/no prompt; a missing file
    ''' ends the handler without a message.
    ''' </summary>
    Private Sub cmnuImportMusik_Click(sender As System.Object, e As System.EventArgs) Handles cmnuImportMusik.Click
        ' Declared outside the Try so the Catch block can quit the Excel instance started inside
        ' it.
        Dim xlApp = Nothing
        Try

            If MsgBox("Datenimport starten", vbYesNo + vbQuestion) <> vbYes Then
                Return
            End If

            Dim ImportFile As String = "C:\temp\EVVA_600NT 14.06.2013.XLS"
            If Not System.IO.File.Exists(ImportFile) Then Return

            ' Late-bound COM automation, which needs Excel installed and Option Strict off; it
            ' starts a visible Excel process.
            xlApp = CreateObject("Excel.Application")
            'Im Vordergrund öffnen
            xlApp.Visible = True
            xlApp.Workbooks.Open(ImportFile)

            xlApp.Workbooks(1)

            Dim xlSh As Object = xlApp.Worksheets(1)
            'Starten ab Zelle A1
            xlSh.Range("A1")
            Dim xlValues As Array
            'Gesamten Bereich in Xls ermitteln; gestatub aber keine Iteration
            xlValues = xlSh.UsedRange.Value2

            'Gesamten Bereich in Xls einlesen, einschließlich Leerzeilen
            xlValues = xlSh.Range("A1:BZ1000").Value2
            'Auslesen der Zeilen
            Dim strZylnr As String
            Dim nRowCounter As Integer
            ' Value2 of A1:BZ1000 is a 1-based two-dimensional array, so index 6 is sheet row 6
            ' and column 5 is E; the loop stops at the first row whose column 5 is empty, even if
            ' later rows hold data.
            For nRowCounter = 6 To 1000
                'Kontrolle, ob es in der Zeile einen Wert gibt; wenn nicht, EXIT
                If xlValues(nRowCounter, 5) Is Nothing Then Exit For
                ''Das was kommt ist eine Turnummer
                strZylnr = xlValues(nRowCounter, 5).ToString.Trim(" ")
                ' The column 5 text is compared with the TUERNUMMER attribute of open t_items_area
                ' rows with the fixed GEWERK_ID after dots are removed from the attribute, so a
                ' stored "1.23" matches a cell "123"; single quotes are doubled to keep the
                ' literal intact.
                Dim sSQL As String = ""
                sSQL = sSQL + "SELECT  rkv_id" & vbNewLine
                sSQL = sSQL + "  from t_items_area " & vbNewLine
                sSQL = sSQL + "  where GEWERK_ID=47 and END_DATE is null" & vbNewLine
                sSQL = sSQL + "and replace(rkv.GetAttValue(ATTRIBUTES,'TUERNUMMER:'),'.','') = '" + strZylnr.ToString.Replace("'", "''") + "'" & vbNewLine
                sSQL = sSQL + "and ATTRIBUTES is not null" & vbNewLine
                Dim roomInfo As DataTable = m_datasource.RunQuery(sSQL)
                TORTERIO.Utilites.Clipboard.SetText(sSQL)
                ' Rows without a matching area are skipped; if several match, the first rkv_id is
                ' used.
                If roomInfo.Rows.Count > 0 Then

                    ' The same column 5 value that served as the door number also becomes the
                    ' cylinder number.
                    Dim strSN As String = xlValues(nRowCounter, 5).ToString.Trim(" ")
                    Dim strZKChar As String = "___"
                    Dim lngAnlageId As Integer = cbSchliessanlage.SelectedValue
                    'Hier gibt es die Stelle wo geprüft wird, ob die letzte Ziffer nach _ fortlaufend ist. Keine Ahnung ob das so stimmt..
                    Dim strSQLCheckZylnr As String = "select zylinder_nr from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr='" & strSN.Replace("'", "''") & "' and anlagen_Id=" & lngAnlageId
                    ' If this cylinder number already exists for the selected facility, a suffix
                    ' is added: the newest row (highest id) starting with the number plus "___" is
                    ' read, and its last part after the separator is incremented. For example, a
                    ' newest row "4711___2" gives "4711___3", and with no such row the result is
                    ' "4711___1".
                    Dim dtCheckze As DataTable = m_datasource.RunQuery(strSQLCheckZylnr)
                    If dtCheckze.Rows.Count > 0 Then
                        ' In the LIKE pattern each underscore becomes [_], so it matches a literal
                        ' underscore rather than any single character.
                        Dim strSQLCheck As String = "select zylinder_nr from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr  like '" & strSN.Replace("'", "''") & strZKChar.Replace("_", "[_]") & "%' and anlagen_id=" & lngAnlageId & " order by id desc "
                        Dim dtCheck As DataTable = m_datasource.RunQuery(strSQLCheck)
                        If dtCheck.Rows.Count > 0 Then
                            Dim arr() As String = dtCheck.Rows(0)("zylinder_nr").ToString.Split(strZKChar)
                            ' VB computes arr(...) + 1 as a numeric addition before the &
                            ' concatenations; a non-numeric last part throws, and the Catch block
                            ' ends the whole import.
                            If arr.Length > 1 Then strSN = strSN & strZKChar & arr(arr.Length - 1) + 1 'Wenn es noch keine gibt, dann steht es allein da.
                        Else
                            strSN = strSN & strZKChar & "1"
                        End If
                    End If

                    'Die Tür und aus der Anlage habe ich infos der ID des Raumes
                    Dim iuTueren As New InsertUpateManager(m_datasource, "T_SCHLM_ZUWEISUNG_TUER_SONST")
                    ' Inserts the cylinder number, the matched area's rkv_id as tuer_id, and the
                    ' selected facility, which gives one insert per accepted row.
                    iuTueren.AddDataParameter("zylinder_nr", strSN)
                    iuTueren.AddDataParameter("tuer_id", roomInfo.Rows(0)("rkv_id").ToString)
                    iuTueren.AddDataParameter("anlagen_id", cbSchliessanlage.SelectedValue)
                    iuTueren.PerformInsert()

                End If
            Next
            ' Quits Excel after the last row.
            xlApp.quit()
        Catch ex As Exception
            ' On any error Excel is also quit, so its process is not left running, and the message
            ' names the import.
            If xlApp IsNot Nothing Then xlApp.Quit()
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Import " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A second import from another fixed file that starts at row 9; unlike the first, it reports a
    ''' missing file, reads door and cylinder numbers from separate columns and matches the door
    ''' number without removing dots.
    ''' </summary>
    Private Sub ZuweisungIKT_Click(sender As System.Object, e As System.EventArgs) Handles SchlüsselimportZuweisungZylinderTürIKValsazaToolStripMenuItem.Click
        Dim xlApp = Nothing
        Try

            If MsgBox("Datenimport starten", vbYesNo + vbQuestion) <> vbYes Then
                Return
            End If

            Dim ImportFile As String = "C:\temp\KABA_AlleZylinder.xls"
            If Not System.IO.File.Exists(ImportFile) Then
                MsgBox("Importfile nicht vorhanden" & vbNewLine & ImportFile, vbOKOnly + vbInformation)
                Return
            End If

            xlApp = CreateObject("Excel.Application")
            'Im Vordergrund öffnen
            xlApp.Visible = True
            xlApp.Workbooks.Open(ImportFile)

            xlApp.Workbooks(1)

            Dim xlSh As Object = xlApp.Worksheets(1)
            'Starten ab Zelle A1
            xlSh.Range("A1")
            Dim xlValues As Array
            'Gesamten Bereich in Xls ermitteln; gestatub aber keine Iteration
            xlValues = xlSh.UsedRange.Value2

            'Gesamten Bereich in Xls einlesen, einschließlich Leerzeilen
            xlValues = xlSh.Range("A1:BZ1000").Value2
            'Auslesen der Zeilen
            Dim strZylnr As String
            Dim nRowCounter As Integer
            ' The loop still ends at the first empty column 5 cell, while rows whose column 4
            ' (door number) is empty are passed over.
            For nRowCounter = 9 To 1000
                'Kontrolle, ob es in der Zeile einen Wert gibt; wenn nicht, EXIT
                If xlValues(nRowCounter, 5) Is Nothing Then Exit For
                If Not xlValues(nRowCounter, 4) Is Nothing Then

                    '4	TÜRNR.	Türnummer
                    '5	SCHL.BEZ.	Schlüsselbezeichnung
                    '6	AT0

                    '7	NR.	S.NUMMER	Seriennummer

                    ''Das was kommt ist eine Turnummer
                    Dim strTuernr As String = xlValues(nRowCounter, 4).ToString.Trim(" ")

                    Dim sSQL As String = ""
                    sSQL = sSQL + "SELECT  rkv_id" & vbNewLine
                    sSQL = sSQL + "  from t_items_area " & vbNewLine
                    sSQL = sSQL + "  where GEWERK_ID=47 and END_DATE is null" & vbNewLine
                    ' This is an exact comparison with the attribute value, so a sheet value
                    ' "1.23" matches only a stored "1.23".
                    sSQL = sSQL + "and rkv.GetAttValue(ATTRIBUTES,'TUERNUMMER:') = '" + strTuernr.ToString.Replace("'", "''") + "'" & vbNewLine
                    sSQL = sSQL + "and ATTRIBUTES is not null" & vbNewLine
                    Dim roomInfo As DataTable = m_datasource.RunQuery(sSQL)
                    ' Both conditions are checked together, so a row is inserted only when its
                    ' door is found in t_items_area.
                    If roomInfo.Rows.Count > 0 AndAlso xlValues(nRowCounter, 7) IsNot Nothing Then

                        ' Column 7 supplies the cylinder number. A row with an empty cell there
                        ' is skipped.
                        Dim strSN As String = xlValues(nRowCounter, 7).ToString.Trim(" ")
                        Dim strZKChar As String = "___"
                        Dim lngAnlageId As Integer = cbSchliessanlage.SelectedValue

                        'Hier gibt es die Stelle wo geprüft wird, ob die letzte Ziffer nach _ fortlaufend ist. Keine Ahnung ob das so stimmt..
                        Dim strSQLCheckZylnr As String = "select zylinder_nr from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr='" & strSN.Replace("'", "''") & "' and anlagen_Id=" & lngAnlageId
                        ' Same suffix rule as the first import: a number that already exists for
                        ' the facility gets "___" plus the newest suffix incremented, or "___1" if
                        ' there is no suffixed row yet.
                        Dim dtCheckze As DataTable = m_datasource.RunQuery(strSQLCheckZylnr)
                        If dtCheckze.Rows.Count > 0 Then
                            Dim strSQLCheck As String = "select zylinder_nr from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr  like '" & strSN.Replace("'", "''") & strZKChar.Replace("_", "[_]") & "%' and anlagen_id=" & lngAnlageId & " order by id desc "
                            Dim dtCheck As DataTable = m_datasource.RunQuery(strSQLCheck)
                            If dtCheck.Rows.Count > 0 Then
                                Dim arr() As String = dtCheck.Rows(0)("zylinder_nr").ToString.Split(strZKChar)
                                If arr.Length > 1 Then strSN = strSN & strZKChar & arr(arr.Length - 1) + 1 'Wenn es noch keine gibt, dann steht es allein da.
                            Else
                                strSN = strSN & strZKChar & "1"
                            End If
                        End If

                        'Die Tür und aus der Anlage habe ich infos der ID des Raumes
                        Dim iuTueren As New InsertUpateManager(m_datasource, "T_SCHLM_ZUWEISUNG_TUER_SONST")
                        ' One insert per accepted row, with the same three fields as the first
                        ' import.
                        iuTueren.AddDataParameter("zylinder_nr", strSN)
                        iuTueren.AddDataParameter("tuer_id", roomInfo.Rows(0)("rkv_id").ToString)
                        iuTueren.AddDataParameter("anlagen_id", cbSchliessanlage.SelectedValue)
                        iuTueren.PerformInsert()
                    End If
                End If
            Next
            ' Quits Excel on success; the Catch below does the same on failure.
            xlApp.Quit()
        Catch ex As Exception
            If xlApp IsNot Nothing Then xlApp.Quit()
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Import " & ex.Message, ex)
        End Try
    End Sub

End Class
