' Event handlers and helpers of the SmMain plug-in control for its management menu. They import
' door-to-cylinder assignments from an Excel sheet, copy keys and cylinders from locking system 4
' into locking system 3, open the keys-per-person report, open the cylinder-number dialog and
' build the SQL for the key list. The import and the copy share one rule for
' T_SCHLM_ZUWEISUNG_TUER_SONST: a cylinder number already present for a locking system is stored
' with a "___" plus counter suffix. The checkbox handlers and the cylinder-number handler finish
' by calling cmdReload_Click. Each menu handler reports errors through LogHandler.ShowError.
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports TORTERIO.CommonUIControls
Imports TORTERIO.ADGV

Partial Public Class SmMain
    Inherits AbstractPlugInUC

    'Required by the Windows Form Designer

#Region "SM your code"

    ''' <summary>
    ''' Reads the sheet at the fixed path. For each row whose door number in column D matches an
    ''' open item in t_items_area with GEWERK_ID 47, it inserts one row into
    ''' T_SCHLM_ZUWEISUNG_TUER_SONST. That row links the cylinder number in column G to the item's
    ''' rkv_id under the locking system chosen in cbSchliessanlage. Nothing is imported unless the
    ''' user answers Yes and the file exists.
    ''' </summary>
    Private Sub ZuweisungIKT_Rabensteig_Click(sender As Object, e As System.EventArgs) Handles ZuweisungIKG.Click
        ' Declared outside Try and late bound, so the Catch block can still quit the Excel
        ' instance once it was created.
        Dim xlapp = Nothing
        Try
            '    GWID = 47
            If MsgBox("Datenimport starten", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Dim xlast As Object
                Dim Lus1 As System.Array
                Dim defaultPath = "C:\temp\KABA_AlleZylinder.xls"
                If IO.File.Exists(defaultPath) Then
                    'ATTRIBUTES															
                    'TUERNUMMER:	3.B.01	¦	GEBAEUDE:	3	¦	STOCKWERK:	B		
                    'TUERNUMMER:	3.B.01	¦	GEBAEUDE:	3	¦	STOCKWERK:	B		

                    xlapp = CreateObject("Excel.Application")
                    ' Excel stays visible for the whole import, and the workbook stays open until
                    ' Quit below.
                    xlapp.Visible = True
                    xlapp.Workbooks.Open(defaultPath)
                    xlapp.Workbooks(1)
                    xlast = xlapp.Worksheets(1)

                    xlast.Range("A1")

                    Lus1 = xlast.UsedRange.Value2
                    ' Value2 of a multi-cell range returns a 1-based two-dimensional array, so
                    ' Lus1(i, 5) is sheet row i, column E. Empty cells come back as Nothing, which
                    ' the checks below rely on.
                    Lus1 = xlast.Range("A1:BZ1000").Value2

                    ' Rows 1 to 8 are never read. The loop ends at the first row with an empty
                    ' column E, or at row 1000, the last row of the range read above. A row with
                    ' an empty column D is passed over without stopping the loop.
                    For i = 9 To 1000
                        If Lus1(i, 5) Is Nothing Then
                            Exit For
                        End If

                        If Not Lus1(i, 4) Is Nothing Then

                            ' 2.D.28
                            Dim TuerNr = Lus1(i, 4).ToString()
                            TuerNr = TuerNr.Trim(" "c)
                            Dim sselzu = ""
                            sselzu &= "SELECT  rkv_id" & vbCrLf
                            sselzu &= "  from t_items_area " & vbCrLf
                            sselzu &= "  where GEWERK_ID=47 and END_DATE is null" & vbCrLf
                            ' Door numbers are compared after trimming spaces, so a cell " 3.B.01
                            ' " looks for attribute value 3.B.01. A quote in the cell is doubled
                            ' so it stays inside the SQL literal.
                            sselzu &= "and rkv.GetAttValue(ATTRIBUTES,'TUERNUMMER:') = '" & TuerNr.Replace("'", "''") & "'" & vbCrLf
                            sselzu &= "and ATTRIBUTES is not null" & vbCrLf
                            Dim dttuer = m_datasource.RunQuery(sselzu)
                            ' If several items match, the first returned row supplies tuer_id
                            ' below.
                            If dttuer.Rows.Count > 0 AndAlso Lus1(i, 7) IsNot Nothing Then
                                ' Rows with an empty cell in column G are skipped.
                                Dim zylnr = Lus1(i, 7).ToString()
                                zylnr = zylnr.Trim(" "c)
                                Dim duppmuster = "___"
                                ' CType throws when no locking system is selected, and the Catch
                                ' block reports it.
                                Dim anlageid = CType(cbSchliessanlage.SelectedValue, Integer)

                                ' The exact number is checked first; a suffix is only looked for
                                ' when the plain number is already taken.
                                sselzu = "select zylinder_nr from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr='" & zylnr.Replace("'", "''") & "' and anlagen_Id=" & anlageid
                                Dim dtexists = m_datasource.RunQuery(sselzu)
                                If dtexists.Rows.Count > 0 Then
                                    ' A row whose cylinder number already exists for this locking
                                    ' system gets a suffix of "___" plus a counter. The newest
                                    ' matching row by id is taken, not the highest counter. The
                                    ' characters [, _ and % are bracketed so LIKE matches them
                                    ' literally.
                                    sselzu = "select zylinder_nr from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr  like '" & zylnr.Replace("'", "''").Replace("[", "[[]").Replace("_", "[_]").Replace("%", "[%]") & "[_][_][_]%' and anlagen_id=" & anlageid & " order by id desc "
                                    dtexists = m_datasource.RunQuery(sselzu)
                                    If dtexists.Rows.Count > 0 Then
                                        ' The counter is the last piece of the newest suffixed
                                        ' number. For ABC___3 that piece is 3, and "3" + 1 is
                                        ' evaluated numerically to 4 before & joins, giving
                                        ' ABC___4. A suffix is only added when the split yields
                                        ' more than one piece.
                                        Dim items = dtexists.Rows(0).Item("zylinder_nr").ToString().Split(duppmuster)
                                        If items.Length > 1 Then
                                            zylnr &= duppmuster & items(items.Length - 1) + 1
                                        End If
                                    Else
                                        ' The plain number exists but no suffixed one does yet, so
                                        ' this first duplicate becomes, for example, ABC___1.
                                        zylnr &= duppmuster & "1"
                                    End If
                                End If

                                ' One insert per qualifying sheet row. Running the import again
                                ' with the same sheet adds suffixed rows rather than skipping
                                ' them.
                                Dim iupd As New InsertUpateManager(m_datasource, "T_SCHLM_ZUWEISUNG_TUER_SONST")
                                iupd.AddDataParameter("zylinder_nr", zylnr)
                                iupd.AddDataParameter("tuer_id", dttuer.Rows(0).Item("rkv_id").ToString)
                                iupd.AddDataParameter("anlagen_id", cbSchliessanlage.SelectedValue)
                                iupd.PerformInsert()
                            End If
                        End If
                    Next
                    ' Reached only after the loop finishes; on an error the Catch block quits
                    ' instead.
                    xlapp.Quit()

                Else
                    MsgBox("Importfile nicht vorhanden" & vbCrLf & defaultPath, MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            ' Excel is quit on an error too, so the instance opened above does not stay open.
            If xlapp IsNot Nothing Then xlapp.Quit()
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Import " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the report "Welche Schlüssel hat die Person" for the person selected in dgPersonal,
    ''' restricted to the locking system in cbSchliessanlage. The report choice is locked, so only
    ''' this report can run.
    ''' </summary>
    Private Sub cmnuReportKeys_Click(sender As Object, e As System.EventArgs) Handles cmnuReportKeys.Click
        Try
            Dim RKVKeys = New String() {"000000-000-000"}
            Dim reportsPath As String = PlugInManager.ReportsPath
            Dim msvrep = New DRARALIO.FReports(reportsPath, "SMDirekt", RKVKeys, m_datasource.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, DRARALIO.ReportWindowStyle.Buttons, DRARALIO.EnumReportAusgabe.Browser)
            msvrep.Filter = DRARALIO.FReports.FilterScope.Global

            ' Throws when no row of dgPersonal is selected, and the Catch block reports it.
            Dim drv = CType(dgPersonal.SelectedRows(0).DataBoundItem, DataRowView)
            msvrep.SQLParameters.Add("@pnr", drv.Item("pnr"))
            msvrep.SQLParameters.Add("@anlagenid", cbSchliessanlage.SelectedValue)

            msvrep.SelectedReport = "Welche Schlüssel hat die Person"
            msvrep.SelectReportEnabled = False

            msvrep.Show()
            msvrep.RunReport()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Report " & vbCrLf & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same report as cmnuReportKeys_Click, but for every locking system returned by
    ''' FMSchluessel.GetSchliessanlage instead of only the selected one.
    ''' </summary>
    Private Sub cmnuKeysSA_Click(sender As Object, e As System.EventArgs) Handles cmnuKeysSA.Click
        Try
            Dim RKVKeys = New String() {"000000-000-000"}
            Dim reportsPath As String = PlugInManager.ReportsPath

            Dim msvrep = New DRARALIO.FReports(reportsPath, "SMDirekt", RKVKeys, m_datasource.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, DRARALIO.ReportWindowStyle.Buttons, DRARALIO.EnumReportAusgabe.Browser)
            msvrep.Filter = DRARALIO.FReports.FilterScope.Global

            Dim drv = CType(dgPersonal.SelectedRows(0).DataBoundItem, DataRowView)
            msvrep.SQLParameters.Add("@pnr", drv.Item("pnr"))

            Dim dt = FMSchluessel.GetSchliessanlage(m_datasource)
            ' Builds a comma-separated id list. Rows with ids 3, 4 and 7 build "3,4,7," and
            ' TrimEnd leaves "3,4,7". With no rows the parameter is an empty string.
            Dim anlageat = ""
            For Each dr As DataRow In dt.Rows
                anlageat &= dr("id") & ","
            Next
            anlageat = anlageat.TrimEnd(","c)
            msvrep.SQLParameters.Add("@anlagenid", anlageat)

            msvrep.SelectedReport = "Welche Schlüssel hat die Person"
            msvrep.SelectReportEnabled = False


            msvrep.Show()
            msvrep.RunReport()
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler beim Report " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies into locking system 3 every key of locking system 4 whose number is not yet in 3,
    ''' along with that key's cylinder assignments. It then does the same for cylinders and their
    ''' door assignments. Existing numbers in 3 are not touched, so a second run copies only what is
    ''' still missing.
    ''' </summary>
    Private Sub cmnuSchluesselabgleich_Click(sender As Object, e As System.EventArgs) Handles cmnuSchluesselabgleich.Click
        Try
            'Stift   2
            'Personal    3
            Dim sselzu As String
            sselzu = ""
            sselzu &= "select * from t_schlm_schluessel where ANLAGEN_ID=4" & vbCrLf
            sselzu &= "and SCHLUESSEL_NR not in (select schluessel_nr from T_SCHLM_SCHLUESSEL where anlagen_id=3)" & vbCrLf
            Dim dt = m_datasource.RunQuery(sselzu)
            For Each dr As DataRow In dt.Rows
                Dim iupd As New InsertUpateManager(m_datasource, "t_schlm_schluessel")
                ' Each column is passed as text, so a NULL column becomes an empty string through
                ' ToString.
                iupd.AddDataParameter("schluessel_nr", dr("schluessel_nr").ToString())
                iupd.AddDataParameter("hersteller_id", dr("hersteller_id").ToString())
                iupd.AddDataParameter("art", dr("art").ToString())
                iupd.AddDataParameter("leer2", dr("leer2").ToString())
                iupd.AddDataParameter("schl_name", dr("schl_name").ToString())
                iupd.AddDataParameter("schl_anzahl", dr("schl_anzahl").ToString())
                iupd.AddDataParameter("mehrfach", dr("mehrfach").ToString())
                iupd.AddDataParameter("anlagen_id", 3)
                iupd.AddDataParameter("schl_frei", dr("schl_frei").ToString())
                iupd.AddDataParameter("schl_sort", dr("schl_sort").ToString())
                iupd.AddDataParameter("schl_verlust", dr("schl_verlust").ToString())
                iupd.AddDataParameter("schl_defekt", dr("schl_defekt").ToString())
                iupd.PerformInsert()


                ' Every cylinder assignment of this key in system 4 is copied to system 3, whether
                ' or not system 3 already has it.
                sselzu = "select * from T_SCHLM_ZUWEISUNG_ZYLINDER where anlagen_id=4 and schluessel_nr='" & dr("schluessel_nr").ToString().Replace("'", "''") & "'"
                Dim dtt = m_datasource.RunQuery(sselzu)
                For Each drt As DataRow In dtt.Rows
                    Dim iupdt As New InsertUpateManager(m_datasource, "T_SCHLM_ZUWEISUNG_ZYLINDER")
                    iupdt.AddDataParameter("schluessel_nr", drt("schluessel_nr"))
                    iupdt.AddDataParameter("zylinder_nr", drt("zylinder_nr"))
                    iupdt.AddDataParameter("anlagen_id", 3)
                    iupdt.PerformInsert()

                Next


            Next


            ' Runs after the key loop, so dt now holds cylinders instead of keys.
            sselzu = "select * from t_schlm_zylinder where ANLAGEN_ID=4" & vbCrLf
            sselzu &= "and ZYLINDER_NR not in (select ZYLINDER_NR from t_schlm_zylinder where anlagen_id=3)" & vbCrLf
            dt = m_datasource.RunQuery(sselzu)
            For Each dr As DataRow In dt.Rows
                Dim iupd As New InsertUpateManager(m_datasource, "t_schlm_zylinder")
                iupd.AddDataParameter("zylinder_nr", dr("zylinder_nr").ToString())
                iupd.AddDataParameter("hersteller_id", dr("hersteller_id").ToString())
                iupd.AddDataParameter("zylinderlaenge", dr("zylinderlaenge").ToString())
                iupd.AddDataParameter("zylindersystem", dr("zylindersystem").ToString())
                iupd.AddDataParameter("zylinderart", dr("zylinderart").ToString())
                iupd.AddDataParameter("zylinderfarbe", dr("zylinderfarbe").ToString())
                iupd.AddDataParameter("zyl_name", dr("zyl_name").ToString())
                iupd.AddDataParameter("zyl_anzahl", dr("zyl_anzahl").ToString())
                iupd.AddDataParameter("anlagen_id", 3)
                iupd.AddDataParameter("zyl_sort", dr("zyl_sort").ToString())
                iupd.PerformInsert()

                sselzu = "SELECT  rkv_id" & vbCrLf
                sselzu &= "  from t_items_area " & vbCrLf
                sselzu &= "  where GEWERK_ID=47 and END_DATE is null" & vbCrLf
                ' Door numbers are compared with dots removed, so attribute 3.B.01 matches
                ' cylinder number 3B01.
                sselzu &= "and replace(rkv.GetAttValue(ATTRIBUTES,'TUERNUMMER:'),'.','') = '" & dr("zylinder_nr").ToString().Replace("'", "''") & "'" & vbCrLf
                sselzu &= "and ATTRIBUTES is not null" & vbCrLf
                Dim dttuer = m_datasource.RunQuery(sselzu)
                ' The query text goes to the clipboard on each pass, so after the loop it holds
                ' the lookup for the last cylinder.
                TORTERIO.Utilites.Clipboard.SetText(sselzu)
                If dttuer.Rows.Count > 0 Then
                    Dim zylnr = dr("zylinder_nr").ToString().Trim(" "c)
                    Dim duppmuster = "___"
                    ' Unlike the Excel import, the locking system here is fixed to 3 instead of
                    ' being read from cbSchliessanlage.
                    Dim anlageid = 3

                    sselzu = "select zylinder_nr from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr='" & zylnr.Replace("'", "''") & "' and anlagen_Id=" & anlageid
                    Dim dtexists = m_datasource.RunQuery(sselzu)
                    If dtexists.Rows.Count > 0 Then
                        ' Only the suffix is bracketed for LIKE here. The pattern is the cylinder
                        ' number, a literal ___ and anything after it, with the newest id first.
                        sselzu = "select zylinder_nr from T_SCHLM_ZUWEISUNG_TUER_SONST where zylinder_nr  like '" & zylnr.Replace("'", "''") & duppmuster.Replace("_", "[_]") & "%' and anlagen_id=" & anlageid & " order by id desc "
                        dtexists = m_datasource.RunQuery(sselzu)
                        If dtexists.Rows.Count > 0 Then
                            ' Same counter derivation as in the import: a newest ABC___2 gives
                            ' ABC___3.
                            Dim items = dtexists.Rows(0).Item("zylinder_nr").ToString().Split(duppmuster)
                            If items.Length > 1 Then
                                zylnr &= duppmuster & items(items.Length - 1) + 1
                            End If
                        Else
                            zylnr &= duppmuster & "1"
                        End If
                    End If

                    Dim iupd2 As New InsertUpateManager(m_datasource, "T_SCHLM_ZUWEISUNG_TUER_SONST")
                    iupd2.AddDataParameter("zylinder_nr", zylnr)
                    iupd2.AddDataParameter("tuer_id", dttuer.Rows(0).Item("rkv_id").ToString)
                    iupd2.AddDataParameter("anlagen_id", anlageid)
                    iupd2.PerformInsert()
                End If
            Next

            ' Shown once both loops have finished.
            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a calendar column bound to the data field Datenfeldname. By default the column does not
    ''' auto-size, is editable and is visible.
    ''' </summary>
    Public Shared Sub dgAddDatumColumn(ByVal dg As DataGridView, Spaltenname As String, Headertext As String, Datenfeldname As String, Spaltenbreite As Integer, Optional auffuellen As DataGridViewAutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None, Optional onlyread As Boolean = False, Optional Visible As Boolean = True)
        Dim dgt2 As New TORTERIO.CalendarColumn With {.Name = Spaltenname, .Width = Spaltenbreite, .HeaderText = Headertext, .DataPropertyName = Datenfeldname, .AutoSizeMode = auffuellen}
        dgt2.ReadOnly = onlyread
        dgt2.Visible = Visible
        dg.Columns.Add(DirectCast(dgt2, DataGridViewColumn))
    End Sub
#End Region

    ''' <summary>
    ''' Opens FZylSchlNrAendern for the selected locking system as a modal dialog, then reloads the
    ''' view whatever the dialog's outcome.
    ''' </summary>
    Private Sub cmnuZylnrAendern_Click(sender As Object, e As System.EventArgs) Handles cmnuZylnrAendern.Click
        Try
            ' GetHicon creates a native icon handle that Icon.FromHandle does not take ownership
            ' of. The handle is therefore freed explicitly in Finally, after the dialog has closed
            ' and been disposed.
            Dim hIcon = My.Resources.PlugInIcon.GetHicon
            Try
                Using zylnr = New FZylSchlNrAendern(m_datasource, CType(cbSchliessanlage.SelectedValue, Integer))
                    zylnr.StartPosition = FormStartPosition.CenterParent
                    zylnr.Icon = System.Drawing.Icon.FromHandle(hIcon)
                    zylnr.ShowDialog()
                End Using
            Finally
                DestroyIcon(hIcon)
            End Try
            ' Runs only if opening the dialog did not throw.
            cmdReload_Click(Me, Nothing)
        Catch ex As Exception
            LogHandler.ShowError(GetType(SmMain), "Fehler " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdVerwaltung_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cmdVerwaltung.MouseClick
        ' The context menu opens at the click point, in the button's coordinates.
        cmsVewaltung.Show(cmdVerwaltung, e.X, e.Y)
    End Sub

    Private Sub chkShowinaktive_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowinaktive.CheckedChanged
        ' Called with an empty string argument; the combo box is refilled before cmdReload_Click
        ' runs.
        LoadCBSchliessanlage("")
        cmdReload_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Stores the checkbox state in m_ShowAssignsChecked and reloads. GetsqlSMSchluesselliste_lm
    ''' reads chkShowAssigns.Checked directly when it adds the cylinder column.
    ''' </summary>
    Private Sub chkShowAssigns_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowAssigns.CheckedChanged
        m_ShowAssignsChecked = chkShowAssigns.Checked
        cmdReload_Click(Me, Nothing)
    End Sub

    Private Function GetsqlSMSchluesselliste_lm(ByVal getZugewiesenePersonen As Boolean) As String
        ' FOR XML PATH('') joins the idents of all persons assigned to the key in its locking
        ' system into one string, each followed by ';'. Two persons give A;B;, and with none the
        ' column is NULL.
        Dim sqlZugewiesenePerson As String = _
        ", (
														SELECT ident + ';' AS [text()]
														FROM T_SCHLM_ZUWEISUNG_PERSONAL zuw
														INNER JOIN t_fms_person pers ON zuw.PERSONAL_ID = pers.pnr
														WHERE SCHLUESSEL_NR = T_SCHLM_SCHLUESSEL.SCHLUESSEL_NR
															AND ANLAGEN_ID = t_schlm_schluessel.ANLAGEN_ID
														FOR XML path('')
													) AS zugewiesenePerson "

        ' Same pattern for cylinders with ',' as separator. It matches through anlage.id, which
        ' equals the key's ANLAGEN_ID by the join below.
        Dim sqlZugewiesendeZylinder As String = _
        "	, (
											SELECT ZYLINDER_NR + ',' AS [text()]
											FROM T_SCHLM_ZUWEISUNG_zylinder schl
											WHERE schl.SCHLUESSEL_NR = t_schlm_schluessel.SCHLUESSEL_NR
												AND schl.ANLAGEN_ID = anlage.id
											FOR XML path('')
											) AS zugewieseneZylinder"

        ' Both fragments start with a comma, so an empty string at {0} or {1} still leaves a valid
        ' select list. ver_key is NULL for keys without a person assignment because of the LEFT
        ' JOIN. Dokumente reads, for example, Dokumente (2) when two T_DOC_EXT rows have RKV_ID
        ' equal to LIEG_ID, a dash and the key id.
        Return String.Format("SELECT t_schlm_schluessel.schluessel_nr
										, t_schlm_schluessel.id
										, isnull(t_schlm_schluessel.schl_name, '') + ' ' + isnull(T_SCHLM_SCHLUESSEL.schluesselbeschreibung, '') AS schl_name
										, t_schlm_schluessel.art
										, t_schlm_schluessel.schl_anzahl
										, t_schlm_schluessel.schl_verlust
										, t_schlm_schluessel.schl_defekt
										, scnt.cnt_vergeben AS ver_key
										, 'Dokumente (' + convert(NVARCHAR, (
												SELECT COUNT(*)
												FROM T_DOC_EXT
												WHERE CategoryID = 1775
													AND WID = 20
													AND RKV_ID = anlage.LIEG_ID + '-' + convert(NVARCHAR, T_SCHLM_SCHLUESSEL.ID)
												)) + ')' AS Dokumente
										, anlage.LIEG_ID
										, t_schlm_schluessel.ausdat
										{0}
										,t_schlm_schluessel.anlagen_id
											{1}
									FROM t_schlm_schluessel
									INNER JOIN T_SCHLM_ANLAGE anlage ON anlage.ID = T_SCHLM_SCHLUESSEL.ANLAGEN_ID
									LEFT JOIN (
										SELECT count(spers.schluessel_nr) AS cnt_vergeben
											, spers.schluessel_nr
											, spers.anlagen_id
										FROM t_schlm_zuweisung_personal AS spers
										GROUP BY spers.schluessel_nr
											, spers.anlagen_id
										) AS scnt ON t_schlm_schluessel.schluessel_nr = scnt.schluessel_nr
										AND t_schlm_schluessel.anlagen_id = scnt.anlagen_id
									WHERE t_schlm_schluessel.anlagen_id = @anlid",
                    If(chkShowAssigns.Checked, sqlZugewiesendeZylinder, ""),
                    If(getZugewiesenePersonen, sqlZugewiesenePerson, ""))

    End Function


    Private Sub cmdVerwaltungAnzahlPublish_TextChanged(sender As System.Object, e As System.EventArgs) Handles cmdVerwaltungAnzahlPublish.TextChanged
        ' Non-numeric text keeps the previous value. IsNumeric also accepts "2.5" or "1e3", which
        ' CInt turns into 2 and 1000 (ties round to even). Numbers outside the Integer range also
        ' keep the previous value.
        If IsNumeric(cmdVerwaltungAnzahlPublish.Text) AndAlso CDbl(cmdVerwaltungAnzahlPublish.Text) >= Integer.MinValue AndAlso CDbl(cmdVerwaltungAnzahlPublish.Text) <= Integer.MaxValue Then
            ' Fires on every keystroke, so typing 12 first sets 1, then 12.
            m_PublishMaxAnzahl = CInt(cmdVerwaltungAnzahlPublish.Text)
        End If
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing when the designer created none. It is only released on a
        ' disposing call, while the base class is disposed in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
