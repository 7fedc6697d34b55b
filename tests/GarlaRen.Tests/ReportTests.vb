Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports Microsoft.Reporting.WinForms
Imports TORTERIO
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.PlugInLib
Imports GarlaRen

''' <summary>Confirmations, the report overview and the host's reports, each opened from SmMain as the user does.</summary>
<Collection("ui")>
Public Class ReportTests
    Implements IDisposable

    ''' <summary>
    ''' Drawing path of the seeded rooms and door. Two tests open it with host.OpenDrawing in order
    ''' to select a door or room in the plan list.
    ''' </summary>
    Private Const Plan As String = "plaene/100001-0001-EG.xml"
    Private ReadOnly m_Logo As String

    ''' <summary>
    ''' Each new instance clears the database and points the report folder at a temp directory named
    ''' after the test database. It then writes a 1×1 bitmap as the header logo so confirmations
    ''' find one; the blank-form test deletes it to reach the no-logo case.
    ''' </summary>
    Public Sub New()
        DbFixture.Clear()
        PlugInManager.ReportsPath = Path.Combine(Path.GetTempPath(), "GarlaRen-" & DbFixture.DbName, "Reports")
        Directory.CreateDirectory(Path.Combine(PlugInManager.ReportsPath, "Logos"))
        m_Logo = Path.Combine(PlugInManager.ReportsPath, "Logos", "LogoSMKopf.png")
        Using b As New Bitmap(1, 1)
            b.Save(m_Logo)
        End Using
        ' Each person's dstnrk and orgbez appear in the confirmation's person fields as dstnrk and
        ' Organisation.
        DbFixture.Exec("insert into t_fms_person (pnr, ident, dstnrk, orgbez, dvernr) values ('0001001', 'Müller, Hans', 'Techniker', 'Haustechnik', 0), ('0001002', 'Schmidt, Eva', 'Leitung', 'Verwaltung', 0)")
        ' Supplies the e-mail the confirmation shows for person 0001001, although the id is
        ' written without the number's leading zeros.
        DbFixture.Exec("insert into t_telvz_vwmitarbeitererw (id, email) values ('1001', 'hans.mueller@example.org')")
        ' Property row matching the system's lieg_id. The confirmation builds its Adresse
        ' parameter from postcode, town, street and house number.
        DbFixture.Exec("insert into t_liegenschaft (liegid, wirtschaftskoerper, plz, ort, strasse, hausnr) values ('100001', 'WK Nord', '1010', 'Wien', 'Ring', '1')")
        ' The system's issue, return and loss texts. A return confirmation passes text_rueck as
        ' AusgabeText.
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, obj_id, text_aus, text_rueck, text_verlust, inaktiv) values (1, 'Anlage Nord', 'N1', '100001', '0001', 'Ausgabetext', 'Rückgabetext', 'Verlusttext', false)")
        ' Key S1 has five copies, one lost and none defect. Its art appears as ArtMehrfach on
        ' confirmations, and the defect return later sets schl_defekt to 1.
        DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl, schl_verlust, schl_defekt, art) values (1, 'S1', 'Haupt', 5, 1, 0, 'Wende')")
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl) values (1, 'Z1', 'Eingang', 1)")
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, schluessel_nr, zylinder_nr) values (1, 'S1', 'Z1')")
        ' Z1 sits in door T001, whose inner room R001 and outer room R002 fill the door and room
        ' columns of the reports.
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', '1000010001EG00T001')")
        DbFixture.Exec("insert into t_items_area (rkv_id, gewerk_id, name, attributes, dwg_pfad) values " &
            "('1000010001EG00R001', 49, 'Raum 0.01', 'RAUMBUCHNUMMER:0.01\nTUERSNR:E.001\nNUTZUNG:Büro\n', @p0), " &
            "('1000010001EG00R002', 49, 'Raum 0.02', 'RAUMBUCHNUMMER:0.02\nTUERSNR:E.002\nNUTZUNG:Flur\n', @p0), " &
            "('1000010001EG00T001', 47, 'Tür 0.01', 'TUERNUMMER:0.01\nZU_RAUM_INNEN:1000010001EG00R001\nZU_RAUM_AUSSEN:1000010001EG00R002\n', @p0)", Plan)
        ' The first person is the only holder of S1, so the first node in the return dialog's tree
        ' is that person.
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) values (1, 'S1', '0001001', '01-02-2026')")
    End Sub

    ''' <summary>
    ''' Removes the two settings tests may set and closes the report, overview and room history
    ''' windows, so the next test's Single and Last calls see only windows it opened itself.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        PropertyService.Values.Remove("RKVView.Costumer")
        PropertyService.Values.Remove("RKVView.Documents.Signing.EnableSigning")
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is FReports OrElse TypeOf x Is ReportUebersicht OrElse TypeOf x Is FRaumhistorie).ToList
            f.Close()
        Next
    End Sub

    ' ---- helpers ----

    ''' <summary>Handles the next plain dialog later, so that the dialogs it opens are answered by the next handlers.</summary>
    Private Shared Function Later(ByVal act As Action(Of Form)) As Func(Of Form, Boolean)
        ' Ui.Dlg catches the next Form, and BeginInvoke queues act on that form, so the handler
        ' returns at once and act runs once the dialog's own loop is going. Dialogs opened inside
        ' act, such as the report viewer or a person picker, then reach the handlers queued after
        ' this one.
        Return Ui.Dlg(Of Form)(Sub(f) f.BeginInvoke(New Action(Sub() act(f))))
    End Function

    ''' <summary>
    ''' Link columns react to a content click, not to a selection. The cell is made current, then
    ''' the protected OnCellContentClick is raised with the column index looked up by name; row
    ''' defaults to the first row.
    ''' </summary>
    Private Shared Sub ClickCell(ByVal dg As DataGridView, ByVal col As String, Optional ByVal row As Integer = 0)
        dg.CurrentCell = dg.Rows(row).Cells(col)
        Ui.Raise(dg, "OnCellContentClick", New DataGridViewCellEventArgs(dg.Columns(col).Index, row))
    End Sub

    ''' <summary>
    ''' Searches both public and non-public instance properties, and casts to ToolStripItem so that
    ''' menu items and other strip items both fit.
    ''' </summary>
    Private Shared Function Item(ByVal main As SmMain, ByVal name As String) As ToolStripItem
        Return CType(GetType(SmMain).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(main), ToolStripItem)
    End Function

    ''' <summary>
    ''' A test can open several report windows. OpenForms lists forms in opening order, so Last is
    ''' the window opened by the step just performed.
    ''' </summary>
    Private Shared Function LastReports() As FReports
        Return Application.OpenForms.OfType(Of FReports).Last
    End Function

    ''' <summary>The key grid's "Rückgabe" link: SMSchluesselRueck returns the first holder with a confirmation.</summary>
    Private Shared Function ReturnKey(ByVal main As SmMain, ByVal radio As String) As String
        ' The Later handler ticks the first holder, the confirmation box and the chosen radio
        ' button, then saves. Ui.Report writes each shown report's text into texts, and Single
        ' demands exactly one confirmation per return.
        Dim texts As New List(Of String)
        Using ui As New Ui(Later(Sub(f)
                                     Ui.Find(Of TreeView)(f, "TVKeyRueckgabe").Nodes(0).Checked = True
                                     Ui.Find(Of CheckBox)(f, "ckBestaetigung").Checked = True
                                     Ui.Find(Of RadioButton)(f, radio).Checked = True
                                     Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                 End Sub), Ui.Report(texts))
            ' Clicking the return link of the first key row opens the dialog handled above, and no
            ' message may appear along the way.
            ClickCell(Ui.Find(Of DataGridView)(main, "dgSchluessel"), "colKeyRueckgabe")
            Assert.Empty(ui.Messages)
        End Using
        Return texts.Single
    End Function

    ' ---- Bestaetigung ----

    <Fact>
    Public Sub Customer_setting_chooses_the_layout_and_its_parameters()
        ' generate_series(1, 4) copies the single assignment four times, giving the holder five
        ' identical rows for S1. The return confirmation reads "(Anzahl:1)".
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) select anlagen_id, schluessel_nr, personal_id, datum from t_schlm_zuweisung_personal, generate_series(1, 4)")
        Using host = Ui.OpenMain()
            ' Without a customer setting the default layout is used. Its parameters carry the
            ' return title, the holder, the system's return text, the address, the logo URL, and
            ' one data row each for key and person and for cylinder and door.
            Dim t = ReturnKey(host.Main, "radKeyNormal")
            Assert.Contains("Bericht: GarlaRen.ReportAusgabe.rdlc", t)
            Assert.Contains("Bestaetigung = Rückgabebestätigung", t)
            Assert.Contains("AusgegebenAn = Rückgabe von Müller, Hans", t)
            Assert.Contains("AusgabeText = Rückgabetext", t)
            Assert.Contains("Schliessanlage = Anlage Nord", t)
            Assert.Contains("Adresse = 1010 Wien, Ring 1", t)
            Assert.Contains("LogoSMKopf = file://" & m_Logo, t)
            Assert.Contains("Nummer=S1 (Anzahl:1); NummerOhneAnzahl=S1; name=Haupt ; ArtMehrfach=Wende / ; pnr=0001001; ident=Müller, Hans; dstnrk=Techniker; Organisation=Haustechnik; Email=hans.mueller@example.org", t)
            Assert.Contains("Zylinder_NR=Z1; ZYL_Name=Eingang; TUER_ID=1000010001EG00T001", t)
            ' ShowSchluesselZylinderZuw is False here, whereas the issue test below sees True with
            ' ckShowZuweisungBericht ticked.
            Assert.Contains("ShowSchluesselZylinderZuw = False", t)
            ' The customer value picks the layout: the report file gets that value as a suffix,
            ' and each layout passes its own parameter set, this one without DatumAusRueckgabe.
            PropertyService.Set("RKVView.Costumer", "JALLERIX")
            t = ReturnKey(host.Main, "radKeyNormal")
            Assert.Contains("Bericht: GarlaRen.ReportAusgabe_JALLERIX.rdlc", t)
            Assert.DoesNotContain("DatumAusRueckgabe", t)
            PropertyService.Set("RKVView.Costumer", "VELDALIX")
            t = ReturnKey(host.Main, "radKeyNormal")
            Assert.Contains("Bericht: GarlaRen.ReportAusgabe_VELDALIX.rdlc", t)
            ' This layout carries the cylinder number and the holder's name as plain parameters.
            Assert.Contains("Zylindernummer = Z1", t)
            Assert.Contains("NameAusgabe = Müller, Hans", t)
            ' a key that opens no cylinder: the slip is shown without a cylinder number
            DbFixture.Exec("delete from t_schlm_zuweisung_zylinder")
            ' With every key–cylinder link deleted, the same layout is still chosen and only the
            ' cylinder parameter is gone.
            t = ReturnKey(host.Main, "radKeyNormal")
            Assert.Contains("Bericht: GarlaRen.ReportAusgabe_VELDALIX.rdlc", t)
            Assert.DoesNotContain("Zylindernummer = Z1", t)
            ' This layout names the issuing user, the key number and the holder's function, and
            ' carries no cylinder data row.
            PropertyService.Set("RKVView.Costumer", "OBSARIA")
            t = ReturnKey(host.Main, "radKeyNormal")
            Assert.Contains("Bericht: GarlaRen.ReportAusgabe_OBSARIA.rdlc", t)
            Assert.Contains("AusgegebenVon = admin", t)
            Assert.Contains("Schluesselnummer = S1", t)
            Assert.Contains("Funktion = Techniker", t)
            Assert.DoesNotContain("Zylinder_NR", t)
        End Using
    End Sub

    <Fact>
    Public Sub Blank_forms_from_the_system_menu_and_the_default_logo()
        ' With the logo deleted, the first blank form raises a "no logo" message but still passes
        ' the path in the logo folder, as texts(0) shows.
        File.Delete(m_Logo)
        Dim texts As New List(Of String)
        ' One report handler is queued for the first form, and a second is added once the logo is
        ' back.
        Using ui As New Ui(Ui.Report(texts)), host = Ui.OpenMain()
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgAnlagen")
            dg.Rows(0).Selected = True
            ' The blank-form items sit in a menu whose owner ToolStrip handles the click.
            ' OnItemClicked is protected, so it is invoked through reflection with the chosen
            ' item.
            Dim menu = Item(host.Main, "LeeresFormularAusgabe").Owner
            Dim click = GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.Instance Or BindingFlags.NonPublic)
            click.Invoke(menu, {New ToolStripItemClickedEventArgs(Item(host.Main, "LeeresFormularAusgabe"))})
            Assert.Contains("Es wurde kein Logo gefunden.", ui.Messages.Single)
            Using b As New Bitmap(1, 1)
                b.Save(m_Logo)
            End Using
            ui.Add(Ui.Report(texts))
            click.Invoke(menu, {New ToolStripItemClickedEventArgs(Item(host.Main, "LeeresFormularRückgabe"))})
            ' no system selected: the blank return form opens nothing
            dg.ClearSelection()
            Assert.Empty(dg.SelectedRows)
            ' A third click with no system row selected opens nothing, leaving two report texts.
            click.Invoke(menu, {New ToolStripItemClickedEventArgs(Item(host.Main, "LeeresFormularRückgabe"))})
            Assert.Equal(2, texts.Count)
        End Using
        ' The blank issue form uses LeeresFormular.rdlc with an empty number field, and the return
        ' form carries the selected system's name.
        Assert.Contains("Bericht: GarlaRen.LeeresFormular.rdlc", texts(0))
        Assert.Contains("Bestaetigung = Ausgabebestätigung", texts(0))
        Assert.Contains("TextEmpfRueck = Empfänger", texts(0))
        Assert.Contains("Nummer=; NummerOhneAnzahl=vier", texts(0))
        Assert.Contains("Anmerkung=vier", texts(0))
        Assert.Contains("LogoSMKopf = file://" & Path.GetDirectoryName(m_Logo) & "\LogoSMKopf.png", texts(0))
        Assert.Contains("LogoSMKopf = file://" & m_Logo, texts(1))
        Assert.Contains("Bestaetigung = Rückgabebestätigung", texts(1))
        Assert.Contains("Schliessanlage = Anlage Nord", texts(1))
    End Sub

    <Fact>
    Public Sub Signing_stores_the_confirmation_for_the_holder()
        ' With signing enabled, a return confirmation is also stored in t_doc_ext under the
        ' holder's person number.
        PropertyService.Set("RKVView.Documents.Signing.EnableSigning", True)
        Using host = Ui.OpenMain()
            ReturnKey(host.Main, "radKeyNormal")
        End Using
        Assert.Equal(1, CInt(DbFixture.Value("select count(*) from t_doc_ext where rkv_id = '0001001'")))
    End Sub

    <Fact>
    Public Sub Issue_confirmation_after_issuing_the_key_to_a_person()
        Dim texts As New List(Of String)
        ' The Later handler opens the person picker through cmdObjManInt, and the next handler
        ' answers it by marking both persons. The handler then ticks ckUebernahme,
        ' ckShowZuweisungBericht and chkReservierung, writes the note "neu" and saves.
        Using host = Ui.OpenMain(), u As New Ui(Later(Sub(f)
                                     Ui.Find(Of Button)(f, "cmdObjManInt").PerformClick()
                                     Ui.Find(Of CheckBox)(f, "ckUebernahme").Checked = True
                                     Ui.Find(Of CheckBox)(f, "ckShowZuweisungBericht").Checked = True
                                     Ui.Find(Of CheckBox)(f, "chkReservierung").Checked = True
                                     Ui.Find(Of TextBox)(f, "tbAnmerkung").Text = "neu"
                                     Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                 End Sub),
                           Ui.Dlg(Of TORTERIO.BLL.Persons.PersonSelector)(Sub(f)
                                                                              f.Persons.Select("pnr in ('0001001', '0001002')").ToList.ForEach(Sub(r) r("auswahl") = True)
                                                                              f.cmdOK.PerformClick()
                                                                          End Sub))
            ' 0001001 holds the key already: asked, and not issued again
            u.Add(u.Msg(DialogResult.No)) : u.Add(u.Msg()) : u.Add(Ui.Report(texts)) : u.Add(Ui.Report(texts))
            ' The queued No declines issuing S1 again to the first person, who already holds it.
            ' The second person then gets the key and a confirmation.
            ClickCell(Ui.Find(Of DataGridView)(host.Main, "dgSchluessel"), "colKeyPerZuweisen")
            Assert.StartsWith("An die Person (0001001)", u.Messages(0))
        End Using
        ' Only the confirmation naming the second person is checked. It shows the note, count 1,
        ' and ShowSchluesselZylinderZuw True.
        Dim t = texts.Single(Function(x) x.Contains("Schmidt, Eva"))
        Assert.Contains("Bestaetigung = Ausgabebestätigung", t)
        Assert.Contains("AusgegebenAn = Ausgegeben an Schmidt, Eva", t)
        Assert.Contains("AusgegebenVon = Die Ausgabe erfolgte von admin", t)
        Assert.Contains("Nummer=S1 (Anzahl:1); NummerOhneAnzahl=S1; name=Haupt ; ArtMehrfach=Wende / ; pnr=0001002; ident=Schmidt, Eva", t)
        Assert.Contains("Anmerkung=neu; Anzahl=1", t)
        Assert.Contains("ShowSchluesselZylinderZuw = True", t)
        ' chkReservierung stores reservierung true on the new assignment, and the first person
        ' keeps a single assignment row.
        Assert.Equal(True, DbFixture.Value("select reservierung from t_schlm_zuweisung_personal where personal_id = '0001002'"))
        Assert.Equal(1, CInt(DbFixture.Value("select count(*) from t_schlm_zuweisung_personal where personal_id = '0001001'")))
    End Sub

    <Fact>
    Public Sub Person_return_confirmation_from_the_toolbar()
        ' A customer value whose layout carries the cylinder number, so the slip from the toolbar
        ' can be checked for Z1.
        PropertyService.Set("RKVView.Costumer", "VELDALIX")
        Dim texts As New List(Of String)
        ' FAuswahl picks the first person, the only holder. The Later handler then ticks that
        ' person's first key, the confirmation box and the defect option, and saves.
        Using ui As New Ui(Ui.Dlg(Of TORTERIO.BLL.FAuswahl)(Sub(f)
                                                              f.Grid.CurrentCell = f.Grid.Rows(0).Cells(0)
                                                              f.cmdOK.PerformClick()
                                                          End Sub),
                           Later(Sub(f)
                                     Ui.Find(Of TreeView)(f, "TVPersKeyRueck").Nodes(0).Checked = True
                                     Ui.Find(Of CheckBox)(f, "ckBestaetigung").Checked = True
                                     Ui.Find(Of RadioButton)(f, "radKeyDefekt").Checked = True
                                     Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                 End Sub), Ui.Report(texts)), host = Ui.OpenMain()
            Ui.Find(Of Button)(host.Main, "cmdRueckgabe").PerformClick()
            ' Saving removes the assignment and reports it in the only message.
            Assert.Equal({"Zuweisung wurde gelöscht"}, ui.Messages)
            ' a cancelled person picker opens nothing
            DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) values (1, 'S1', '0001002', '01-02-2026')")
            ui.Add(Ui.Dlg(Of TORTERIO.BLL.FAuswahl)(Sub(a) a.cmdAbbrechen.PerformClick()))
            Ui.Find(Of Button)(host.Main, "cmdRueckgabe").PerformClick()
            Assert.Equal(1, CInt(DbFixture.Value("select count(*) from t_schlm_zuweisung_personal")))
        End Using
        Dim t = texts.Single
        Assert.Contains("Bericht: GarlaRen.ReportAusgabe_VELDALIX.rdlc", t)
        Assert.Contains("Zylindernummer = Z1", t)
        ' The defect option changes the title and leaves schl_defekt at 1, up from 0.
        Assert.Contains("Bestaetigung = Rückgabebestätigung(Defekt)", t)
        Assert.Contains("AusgegebenAn = Rückgabe von Müller, Hans", t)
        Assert.Contains("Nummer=S1 (Anzahl:1); NummerOhneAnzahl=S1", t)
        Assert.Equal(1, CInt(DbFixture.Value("select schl_defekt from t_schlm_schluessel")))
    End Sub

    ' ---- report overview ----

    <Fact>
    Public Sub Overview_shows_each_of_its_eight_reports_for_the_selected_system()
        Using ui As New Ui(), host = Ui.OpenMain()
            ' The overview combo lists eight report files. Each is shown for the selected system
            ' and compared, as a case-insensitive substring, against the expected data row in
            ' combo order.
            Item(host.Main, "cmnuReportUebersicht").PerformClick()
            Dim f = Application.OpenForms.OfType(Of ReportUebersicht).Single
            Ui.Pump()
            Dim cb = Ui.Find(Of ComboBox)(f, "cmbReports")
            ' Expected data in combo order, each row built from the single key, cylinder, door,
            ' rooms and holder seeded above.
            Dim expected = {"tuer_id=1000010001EG00T001; zylinder_nr=Z1; zyl_name=Eingang; AUSSEN=1000010001EG00R002; AussenRBN=0.02; AussenTSN=E.002; INNEN=1000010001EG00R001",
                            "tuer_id=1000010001EG00T001; Expr3=Z1; schluessel_nr=S1; schl_name=Haupt",
                            "schluessel_nr=S1; schluessel_bez=Haupt; PNR=0001001; ident=Müller, Hans", "schluessel_nr=S1; schluessel_bez=Haupt; PNR=0001001",
                            "zylinder_nr=Z1; zylinderSort=~~~~~~~Z1", "count_zugewiesen=1; SCHLUESSEL_NR=S1; schl_name=Haupt",
                            "schluessel_nr=S1; id=1; schl_name=Haupt; art=Wende; schl_anzahl=5; schl_verlust=1; schl_defekt=0; ver_key=1", "ver_key=1; PERSONAL_ID=0001001; ident=Müller, Hans"}
            Assert.Equal(8, cb.Items.Count)
            For i = 0 To 7
                cb.SelectedIndex = i
                Ui.Find(Of Button)(f, "cmdShow").PerformClick()
                Dim t = Ui.ReportText(Ui.Find(Of ReportViewer)(f, "repView"))
                Assert.Contains("Bericht: " & CStr(cb.SelectedValue), t)
                Assert.Contains("Schliessanlage = Anlage Nord", t)
                Assert.Contains(expected(i), t, StringComparison.OrdinalIgnoreCase)
            Next
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Overview_without_a_system_shows_no_report()
        ' With every system inactive, none is selected, so showing a report raises a load error
        ' and the viewer stays empty.
        DbFixture.Exec("update t_schlm_anlage set inaktiv = true")
        Using ui As New Ui(), host = Ui.OpenMain()
            Item(host.Main, "cmnuReportUebersicht").PerformClick()
            Dim f = Application.OpenForms.OfType(Of ReportUebersicht).Single
            Ui.Find(Of Button)(f, "cmdShow").PerformClick()
            Ui.Pump()
            Assert.Equal({"Fehler beim Laden des Berichts!Ungültige Schließanlagen-Id."}, ui.Messages)
            Assert.Equal("", Ui.ReportText(Ui.Find(Of ReportViewer)(f, "repView")))
        End Using
    End Sub

    ' ---- the host's report window ----

    <Fact>
    Public Sub Host_reports_get_their_report_and_parameters()
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim main = host.Main
            ' cmdReport opens the host's report window for group SM with the selected system's id.
            ' tbInfo lists the group, the parameters and their values.
            Ui.Find(Of Button)(main, "cmdReport").PerformClick()
            Dim t = LastReports.tbInfo.Text
            Assert.Contains("Berichtsgruppe: SM", t)
            Assert.Contains("@AnlagenID = 1", t)
            Assert.Contains("Schliessanlage = Anlage Nord", t)

            ' The key grid's report link runs the key history for S1.
            ClickCell(Ui.Find(Of DataGridView)(main, "dgSchluessel"), "colReport")
            t = LastReports.tbInfo.Text
            Assert.Contains("Bericht: Schlüsselhistorie", t)
            Assert.Contains("@schluessel_nr = S1", t)
            Assert.Contains("Bericht ausgeführt: Schlüsselhistorie", t)

            ' Both history menus first ask for a person through FAuswahl, and picking the first
            ' row passes its number as @PNR. After the loop, tbInfo belongs to the last window
            ' opened.
            For Each m In {"cmnuBerichtPersSchlHistorie", "cmnuBerichtAnlageSchlHistorie"}
                ui.Add(Ui.Dlg(Of TORTERIO.BLL.FAuswahl)(Sub(f)
                                                f.Grid.CurrentCell = f.Grid.Rows(0).Cells(0)
                                                f.cmdOK.PerformClick()
                                            End Sub))
                Item(main, m).PerformClick()
                Assert.Contains("@PNR = 0001001", LastReports.tbInfo.Text)
            Next
            Assert.Contains("Bericht: PersonSchluesselinBesitz", LastReports.tbInfo.Text)

            Dim dgP = Ui.Find(Of DataGridView)(main, "dgPersonal")
            dgP.Rows(0).Selected = True
            Item(main, "cmnuReportKeys").PerformClick()
            Assert.Contains("@anlagenid = 1" & vbCrLf, LastReports.tbInfo.Text)
            DbFixture.Exec("insert into t_schlm_anlage (id, name, inaktiv) values (2, 'Anlage Süd', false)")
            Item(main, "cmnuKeysSA").PerformClick()
            Assert.Contains("@anlagenid = 1,2", LastReports.tbInfo.Text)
            Assert.Contains("@pnr = 0001001", LastReports.tbInfo.Text)

            ' Without a door selected in the plan, the assignment report refuses with a message.
            ' Once the plan is open and T001 is selected, its id is passed quoted in @tuerIDs.
            Item(main, "cmnuTuerZuweisung").PerformClick()
            Assert.Contains("Bitte wählen Sie im Plan eine Tür/Fenster aus", ui.Messages.Single)
            host.OpenDrawing(Plan)
            host.lbPlan.SelectedItem = host.lbPlan.Items.Cast(Of Object).First(Function(x) x.ToString.Contains("Tür 0.01"))
            Item(main, "cmnuTuerZuweisung").PerformClick()
            Assert.Contains("@tuerIDs = '1000010001EG00T001'", LastReports.tbInfo.Text)
            Assert.Contains("Bericht: Zuweisungsübersicht", LastReports.tbInfo.Text)
        End Using
    End Sub

    ' ---- Raumhistorie; "ZylSchlZuw Entfernt" ends a key-cylinder link ----

    <Fact>
    Public Sub Room_history_lists_who_could_open_the_room_until_the_link_is_removed()
        ' Template for history rows dated one day back. The parameters are cylinder, key, element
        ' id, person number and the two action texts.
        Dim h = "insert into t_schlm_historie_erweitert (anlagenid, zylindernr, schluesselnr, rkvid, pnr, aktion, aktion2, crdat) values (1, @p0, @p1, @p2, @p3, @p4, @p5, now() - interval '1 day')"
        ' Three events chain up: S1 issued to the first person, Z1 linked to S1, and Z1 set into
        ' T001. The room history of R001, the inner room of T001, joins them into one row.
        DbFixture.Exec(h, "", "S1", "", "0001001", "Schlüssel", "Ausgabe")
        DbFixture.Exec(h, "Z1", "S1", "", "", "Zylinder/Schlüssel", "Zuweisung")
        DbFixture.Exec(h, "Z1", "", "1000010001EG00T001", "", "Zylinder/Tür", "Zuweisung")
        Using ui As New Ui(), host = Ui.OpenMain()
            host.OpenDrawing(Plan)
            host.lbPlan.SelectedItem = host.lbPlan.Items.Cast(Of Object).First(Function(x) x.ToString.Contains("Raum 0.01"))
            Item(host.Main, "cmnuRaumhistorie").PerformClick()
            Dim f = Application.OpenForms.OfType(Of FRaumhistorie).Single
            Ui.Pump()
            Dim dg = Ui.Find(Of DataGridView)(f, "dgZuweisungen")
            Dim row = CType(dg.Rows(0).DataBoundItem, DataRowView)
            ' The first six columns are system, person with number, key, cylinder, door and room.
            Assert.Equal({"Anlage Nord", "Müller, Hans (0001001)", "S1", "Z1", "1000010001EG00T001", "1000010001EG00R001"}, row.Row.ItemArray.Take(6).Select(Function(x) x.ToString))
            ' A later "ZylSchlZuw Entfernt" event ends the S1–Z1 link, so after a refresh the room
            ' has no entry.
            DbFixture.Exec(h, "Z1", "S1", "", "", "Zylinder/Schlüssel", "ZylSchlZuw Entfernt")
            Ui.Find(Of Button)(f, "cmdRefresh").PerformClick()
            Assert.Equal(0, dg.Rows.Count)
            Assert.Empty(ui.Messages)
        End Using
    End Sub
End Class
