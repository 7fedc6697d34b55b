Imports System.Reflection
Imports DRARALIOSecure
Imports GarlaRen
Imports Secure.Interface
Imports TORTERIO.BLL.Persons

''' <summary>Locking systems, companies, lookups and the key search.</summary>
<Collection("ui")>
Public Class AnlageFirmaTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so this constructor clears the tables before
    ''' every test and seeds the starting state the assertions rely on. That state is two properties
    ''' with one object each, two persons, three companies and locking system 4 "N1". Companies 1
    ''' and 3 are in kategorie 1 and company 2 in kategorie 2. System 4 is built by company 1,
    ''' supplied by company 2 and held by '0001001;'. The tests expect the next new system to get id
    ''' 5 and the next company id 4.
    ''' </summary>
    Public Sub New()
        DbFixture.Clear()
        DbFixture.Exec("insert into t_liegenschaft (liegid, wirtschaftskoerper, objekttyp) values ('100001', 'Verwaltung Nord', 'Büro'), ('200002', 'Lager Süd', 'Lager')")
        DbFixture.Exec("insert into t_objekt (liegid, objid, bez, nutz) values ('100001', '0001', 'Hauptgebäude', 'Verwaltung'), ('200002', '0007', 'Halle', 'Lager')")
        DbFixture.Exec("insert into t_fms_person (pnr, ident, dvernr) values ('0001001', 'Müller, Hans', 0), ('0001002', 'Schmidt, Eva', 0)")
        DbFixture.Exec("insert into t_schlm_hersteller (id, name, kategorie) values (1, 'Hersteller AG', 1), (2, 'Lieferant KG', 2), (3, 'Bauer Schließtechnik', 1)")
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, obj_id, text_aus, text_rueck, text_verlust, hersteller_id, lieferanten_id, pnr_verantwortlicher, inaktiv) values (4, 'Anlage Nord', 'N1', '100001', '0001', '', '', '', 1, 2, '0001001;', false)")
    End Sub

    ''' <summary>
    ''' Restores the security provider's default policy and empties its per-key policies after each
    ''' test. Both are shared state that the rights test changes, and without the reset later tests
    ''' would start at its levels.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(100, True, True)
        DRARALIOSecurityProvider.Policies.Clear()
    End Sub

    ''' <summary>Raises the context menu's ItemClicked for the item as a click on it does.</summary>
    Private Shared Sub Menu(ByVal dg As DataGridView, ByVal item As String)
        ' ToolStrip.OnItemClicked is protected, so it is reached by reflection and invoked on the
        ' grid's context menu. The item is looked up by its Name in the Items collection.
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dg.ContextMenuStrip, {New ToolStripItemClickedEventArgs(dg.ContextMenuStrip.Items(item))})
    End Sub

    ''' <summary>
    ''' Makes this row the only selected one before the cell click is raised, so the grid's
    ''' selection agrees with the clicked row. The column index is taken from the column's name.
    ''' </summary>
    Private Shared Sub Click(ByVal dg As DataGridView, ByVal column As String, ByVal row As Integer)
        dg.ClearSelection()
        dg.Rows(row).Selected = True
        Ui.Raise(dg, "OnCellContentClick", New DataGridViewCellEventArgs(dg.Columns(column).Index, row))
    End Sub

    ''' <summary>Answers the next CreateForm4UserControl window holding a T: act fills it, then the button is pressed after the handler returns.</summary>
    Private Shared Function Edit(Of T As Control)(ByVal act As Action(Of T), Optional ByVal button As String = "cmdSave") As Func(Of Form, Boolean)
        ' The user control is the first control of type T directly in the form's Controls. Passing
        ' "" as the button leaves all clicks to act, which the tests use when they post their own
        ' sequence of steps.
        Return Ui.Dlg(Of Form)(Sub(f)
                                   Dim uc = f.Controls.OfType(Of T).First
                                   act(uc)
                                   If button <> "" Then f.BeginInvoke(New Action(Sub() Ui.Find(Of Button)(uc, button).PerformClick()))
                               End Sub)
    End Function

    Private Shared Function Row(ByVal sql As String, ParamArray values As Object()) As DataRow
        Return DbFixture.Ds.RunQuery(sql, values.Select(Function(v, i) DbFixture.Ds.GetNewParameter("@p" & i, v)).ToArray).Rows(0)
    End Function

    ''' <summary>Runs the steps one after another once the handler has returned (each may wait in a modal message box).</summary>
    Private Shared Sub Later(ByVal c As Control, ParamArray steps As Action())
        ' All steps run in one posted callback, in the given order. A step that opens a modal
        ' message box returns only once a queued Msg answer closes it, so the next step sees the
        ' state after that box. The queued answers must therefore match the boxes the steps raise,
        ' in number and order.
        c.BeginInvoke(New Action(Sub()
                                     For Each s In steps
                                         s()
                                     Next
                                 End Sub))
    End Sub

    ''' <summary>The column's values of a combo's bound table.</summary>
    Private Shared Function Items(ByVal cb As ComboBox, ByVal column As String) As String
        ' Joins the values with commas and no spaces, e.g. "Hersteller AG,Bauer Schließtechnik".
        ' The combo must be bound to a DataTable, or the cast fails.
        Return Join(CType(cb.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(x) CStr(x(column))).ToArray, ",")
    End Function

    ''' <summary>
    ''' Returns one string per grid row, in display order, from the named column's cell values.
    ''' </summary>
    Private Shared Function Names(ByVal dg As DataGridView, ByVal column As String) As String()
        Return dg.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells(column).Value)).ToArray
    End Function

    ''' <summary>
    ''' Adds a system from the grid's context menu. It checks the cascading combos, the person
    ''' picker, the saved record, its konfig rows and the refreshed grid.
    ''' </summary>
    <Fact>
    Public Sub Anlage_new_from_context_menu_is_saved_with_four_konfig_rows()
        ' Collects the contents of three combos at the moments they are read inside the handler.
        Dim lists As New List(Of String)
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgAnlagen")
            ' Because the button argument is "", this handler posts its own clicks: PersSelector
            ' first, then cmdSave once the picker has been answered. Objekttyp "Lager" is chosen
            ' before cbLiegenschaft is read. The expected list then holds only the "Bitte
            ' wählen..." entry and the one property of that type.
            ui.Add(Edit(Of SMAnalgeEdit)(Sub(uc)
                                             Ui.Find(Of ComboBox)(uc, "cbObjekttyp").SelectedValue = "Lager"
                                             lists.Add(Items(Ui.Find(Of ComboBox)(uc, "cbLiegenschaft"), "name"))
                                             Ui.Find(Of TextBox)(uc, "tbAnlageNr").Text = "S2"
                                             Ui.Find(Of TextBox)(uc, "tbName").Text = "Anlage Süd"
                                             Ui.Find(Of ComboBox)(uc, "cbLiegenschaft").SelectedValue = "200002"
                                             Ui.Find(Of ComboBox)(uc, "cbObjekt").SelectedValue = "0007"
                                             ' Read after object '0007' of property 200002 is
                                             ' chosen; the list is expected to be "Alle" followed
                                             ' by "Halle - Lager".
                                             lists.Add(Items(Ui.Find(Of ComboBox)(uc, "cbObjekt"), "bez"))
                                             ' Expected to hold only the kategorie-1 companies;
                                             ' Lieferant KG, in kategorie 2, is left out.
                                             lists.Add(Items(Ui.Find(Of ComboBox)(uc, "cbHersteller"), "name"))
                                             ' 3 is the seeded id of Bauer Schließtechnik, which
                                             ' the saved hersteller_id "3" reflects.
                                             Ui.Find(Of ComboBox)(uc, "cbHersteller").SelectedValue = 3
                                             Ui.Find(Of TextBox)(uc, "tbSausgabe").Text = "Ausgabe"
                                             uc.BeginInvoke(New Action(Sub()
                                                                           Ui.Find(Of Button)(uc, "PersSelector").PerformClick()
                                                                           Ui.Find(Of Button)(uc, "cmdSave").PerformClick()
                                                                       End Sub))
                                         End Sub, ""))
            ' Ticks the second row of the picker's Persons table. The saved pnr_verantwortlicher
            ' "0001002;" shows this row is Schmidt, Eva, and that the stored value ends in a
            ' semicolon.
            ui.Add(Ui.Dlg(Of PersonSelector)(Sub(p)
                                                 p.Persons.Rows(1)("auswahl") = True
                                                 p.cmdOK.PerformClick()
                                             End Sub))
            ' A single box is expected here: the success notice asserted below.
            ui.Add(ui.Msg())
            Menu(dg, "HinzufuegenToolStripMenuItem")
            Assert.Equal({"Bitte wählen...,Lager Süd - 200002", "Alle,Halle - Lager", "Hersteller AG,Bauer Schließtechnik"}, lists)
            Assert.Equal({"Speicherung erfolgreich"}, ui.Messages)
            Dim r = Row("select * from t_schlm_anlage where nr = 'S2'")
            ' The new system takes id 5, next after the seeded 4. lieferanten_id is expected as 2
            ' although the test never sets cbLieferant.
            Assert.Equal(5, r("id"))
            Assert.Equal({"Anlage Süd", "200002", "0007", "3", "2", "Ausgabe", "0001002;"}, {r("name"), r("lieg_id"), r("obj_id"), r("hersteller_id"), r("lieferanten_id"), r("text_aus"), r("pnr_verantwortlicher")}.Select(Function(x) CStr(x)))
            ' count(*) is bigint in PostgreSQL, hence the Long. The new system must get exactly
            ' four konfig rows whose param0 equals param1.
            Assert.Equal(4L, DbFixture.Value("select count(*) from t_schlm_konfig where anlagen_id = 5 and param0 = param1"))
            Assert.Equal({"Anlage Nord", "Anlage Süd"}, Names(dg, "colSAName"))
        End Using
    End Sub

    ''' <summary>
    ''' Opens the seeded system from its name link, checks how the editor fills from the record,
    ''' then renames it and changes its manufacturer. It expects one history row per changed field
    ''' and none for the unchanged responsible person.
    ''' </summary>
    <Fact>
    Public Sub Anlage_edit_from_name_link_updates_with_history_rows()
        Dim loaded As String() = Nothing
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgAnlagen")
            ui.Add(Edit(Of SMAnalgeEdit)(Sub(uc)
                                             ' Captured before any change. The responsible person
                                             ' shows as the name behind pnr 0001001. The property
                                             ' combo shows wirtschaftskoerper and liegid, and the
                                             ' object combo shows bez and nutz.
                                             loaded = {Ui.Find(Of TextBox)(uc, "tbName").Text, Ui.Find(Of TextBox)(uc, "tbVerantwortlicher").Text, Ui.Find(Of ComboBox)(uc, "cbLiegenschaft").Text,
                                                       Ui.Find(Of ComboBox)(uc, "cbObjekt").Text, Ui.Find(Of ComboBox)(uc, "cbHersteller").Text, Ui.Find(Of ComboBox)(uc, "cbLieferant").Text}
                                             Ui.Find(Of TextBox)(uc, "tbName").Text = "Anlage Nordost"
                                             Ui.Find(Of ComboBox)(uc, "cbHersteller").SelectedValue = 3
                                         End Sub))
            ui.Add(ui.Msg())
            ' Edit's default cmdSave saves once the handler has returned; the queued Msg answers
            ' the update notice.
            Click(dg, "colSAName", 0)
            Assert.Equal({"Anlage Nord", "Müller, Hans", "Verwaltung Nord - 100001", "Hauptgebäude - Verwaltung", "Hersteller AG", "Lieferant KG"}, loaded)
            Assert.Equal({"Update der Schließanlage war erfolgreich!"}, ui.Messages)
            Assert.Equal({"Anlage Nordost", "3", "0001001;"}, {"name", "hersteller_id", "pnr_verantwortlicher"}.Select(Function(c) CStr(Row("select * from t_schlm_anlage where id = 4")(c))))
            ' Formats each history row as "type:old>new". Ordering by aenderungstyp puts the
            ' manufacturer change before the name change.
            Dim hist = DbFixture.Ds.RunQuery("select aenderungstyp, oldvalue, newvalue from t_schlm_historie where anlagen_id = 4 order by aenderungstyp").Rows.Cast(Of DataRow).Select(Function(x) x(0) & ":" & x(1) & ">" & x(2))
            Assert.Equal({"Änderung des Herstellers:1>3", "Änderung des Schließanlagennamen:Anlage Nord>Anlage Nordost"}, hist)
            Assert.Equal({"Anlage Nordost"}, Names(dg, "colSAName"))
            ' After the update, the main form's system combo is expected to stand on id 4, the
            ' edited system.
            Assert.Equal(4, Ui.Find(Of ComboBox)(host.Main, "cbSchliessanlage").SelectedValue)
        End Using
    End Sub

    ''' <summary>
    ''' Drives one editor through four refused saves. Each save reports only the first failing
    ''' check, so the fields are filled one at a time to reach the next message.
    ''' </summary>
    <Fact>
    Public Sub Anlage_checks_report_the_first_missing_field_and_a_duplicate_number()
        Using ui As New Ui(), host = Ui.OpenMain()
            ui.Add(Edit(Of SMAnalgeEdit)(Sub(uc)
                                             Dim save = Sub() Ui.Find(Of Button)(uc, "cmdSave").PerformClick()
                                             ' Steps: an empty number fails first. " n1 ", with
                                             ' spaces, passes the number check, but the name is
                                             ' missing. With a name, the property is missing. With
                                             ' the property set, "n1" is expected to clash with
                                             ' the seeded "N1". cmdExit then closes without
                                             ' saving.
                                             Later(uc, save, Sub() Ui.Find(Of TextBox)(uc, "tbAnlageNr").Text = " n1 ", save,
                                                   Sub() Ui.Find(Of TextBox)(uc, "tbName").Text = "Zweite", save,
                                                   Sub() Ui.Find(Of ComboBox)(uc, "cbLiegenschaft").SelectedValue = "100001",
                                                   Sub() Ui.Find(Of TextBox)(uc, "tbAnlageNr").Text = "n1", save,
                                                   Sub() Ui.Find(Of Button)(uc, "cmdExit").PerformClick())
                                         End Sub, ""))
            ' Queues one answer for each of the four expected messages.
            For i = 1 To 4 : ui.Add(ui.Msg()) : Next
            Menu(Ui.Find(Of DataGridView)(host.Main, "dgAnlagen"), "HinzufuegenToolStripMenuItem")
            Assert.Equal({"Bitte geben Sie eine Anlagennummer ein!", "Bitte geben Sie den Namen der Schließanlage ein!", "Bitte wählen Sie eine Liegenschaft aus!", "Anlagennummer ist bereits vorhanden!"}, ui.Messages)
            ' Only the seeded system is left, and the refused saves wrote no konfig rows.
            Assert.Equal(1L, DbFixture.Value("select count(*) from t_schlm_anlage"))
            Assert.Equal(0L, DbFixture.Value("select count(*) from t_schlm_konfig"))
        End Using
    End Sub

    ''' <summary>
    ''' Delete asks first: No leaves inaktiv false, while Yes sets it and drops the system from the
    ''' grid. With chkShowinaktive on, the system returns with " (inaktiv)" appended to its name.
    ''' Its delete link then asks about reactivation instead, and Yes clears the flag.
    ''' </summary>
    <Fact>
    Public Sub Anlage_delete_sets_inaktiv_and_an_inactive_system_is_reactivated()
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgAnlagen")
            ui.Add(ui.Msg(DialogResult.No))
            Click(dg, "coldel", 0)
            ' The record stays in the table; only its inaktiv flag is read.
            Assert.Equal(False, DbFixture.Value("select inaktiv from t_schlm_anlage where id = 4"))
            ui.Add(ui.Msg(DialogResult.Yes))
            Click(dg, "coldel", 0)
            Assert.Equal(True, DbFixture.Value("select inaktiv from t_schlm_anlage where id = 4"))
            Assert.Equal(0, dg.Rows.Count)
            Ui.Find(Of CheckBox)(host.Main, "chkShowinaktive").Checked = True
            Ui.Pump()
            Assert.Equal({"Anlage Nord (inaktiv)"}, Names(dg, "colSAName"))
            ui.Add(ui.Msg(DialogResult.Yes))
            Click(dg, "coldel", 0)
            Assert.Equal(False, DbFixture.Value("select inaktiv from t_schlm_anlage where id = 4"))
            Assert.Equal({"Anlage Nord"}, Names(dg, "colSAName"))
            Assert.Equal({"Wollen Sie die Schließanlage wirklich löschen?" & vbNewLine & " Es werden ALLE Daten gelöscht!", "Wollen Sie die Schließanlage wirklich löschen?" & vbNewLine & " Es werden ALLE Daten gelöscht!",
                          "Die Schließanlagen ist inaktiv. Wollen Sie die Daten wieder aktiv setzen?"}, ui.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' The link text counts the system's documents. The file-pick answer is queued from inside the
    ''' FDoc handler, before the posted cmdHinzufuegen click that opens the file dialog.
    ''' cmdSchliessen then closes the dialog.
    ''' </summary>
    <Fact>
    Public Sub Anlage_documents_link_opens_FDoc_and_counts_the_added_document()
        Dim title As String = Nothing
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgAnlagen")
            Assert.Equal("Dokumente (0)", dg.Rows(0).Cells("colDokumente").Value)
            ui.Add(Ui.Dlg(Of TORTERIO.BLL.DRARALIO.FDoc)(Sub(f)
                                                             title = f.Text
                                                             ui.Add(Ui.Pick("/tmp/plan.pdf"))
                                                             Later(f, Sub() f.cmdHinzufuegen.PerformClick(), Sub() f.cmdSchliessen.PerformClick())
                                                         End Sub))
            Click(dg, "colDokumente", 0)
            ' Both the window title and the stored document's rkv_id carry "100001-4", the seeded
            ' system's lieg_id and id.
            Assert.Equal("Dokumente DokumenteSchluesselmanagement (100001-4)", title)
            Assert.Equal("plan.pdf", DbFixture.Value("select filename from t_doc_ext where rkv_id = '100001-4'"))
            ' The grid's link text is refreshed to count the added document.
            Assert.Equal("Dokumente (1)", dg.Rows(0).Cells("colDokumente").Value)
        End Using
    End Sub

    ''' <summary>
    ''' A new company gets id 4 after the three seeded ones, and "Lieferant" is stored as kategorie
    ''' 2. Editing it from the colEditFirma link shows the category combo disabled and leaves the
    ''' kategorie unchanged.
    ''' </summary>
    <Fact>
    Public Sub Firma_new_and_edit_from_the_companies_tab()
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgFirma")
            ui.Add(Edit(Of SMFirma)(Sub(uc)
                                        Ui.Find(Of TextBox)(uc, "tbFirmaName").Text = "Schlüsseldienst Kurz"
                                        Ui.Find(Of TextBox)(uc, "tbFirmaOrt").Text = "Passau"
                                        Ui.Find(Of ComboBox)(uc, "cbFirmaKategorie").SelectedItem = "Lieferant"
                                    End Sub, "cmdEnd"))
            ' SMFirma saves with cmdEnd. No answer is queued for this save, and the only recorded
            ' message is answered during the edit below.
            Menu(dg, "ToolStripMenuItem2")
            Assert.Equal({"4", "Schlüsseldienst Kurz", "Passau", "2"}, {"id", "name", "ort", "kategorie"}.Select(Function(c) CStr(Row("select * from t_schlm_hersteller where name = 'Schlüsseldienst Kurz'")(c))))
            Assert.Contains("Schlüsseldienst Kurz", Names(dg, "colFirmenName"))
            Dim kategorieEnabled As Boolean = True
            ui.Add(Edit(Of SMFirma)(Sub(uc)
                                        kategorieEnabled = Ui.Find(Of ComboBox)(uc, "cbFirmaKategorie").Enabled
                                        ' cmdHelp is pressed before the edits; nothing about it is
                                        ' asserted beyond the single recorded message.
                                        Ui.Find(Of Button)(uc, "cmdHelp").PerformClick()
                                        Ui.Find(Of TextBox)(uc, "tbFirmaOrt").Text = "Regensburg"
                                        Ui.Find(Of TextBox)(uc, "tbAnsprech1").Text = "Frau Kurz"
                                    End Sub, "cmdEnd"))
            ui.Add(ui.Msg())
            ' The row index is found by company name, since this test does not fix the grid's
            ' order.
            Click(dg, "colEditFirma", Array.IndexOf(Names(dg, "colFirmenName"), "Schlüsseldienst Kurz"))
            Assert.False(kategorieEnabled)
            Assert.Equal({"Regensburg", "Frau Kurz", "2"}, {"ort", "person1", "kategorie"}.Select(Function(c) CStr(Row("select * from t_schlm_hersteller where id = 4")(c))))
            Assert.Equal({"Speicherung erfolgreich"}, ui.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Saves three times: with no name, with "O'Neill", and with a valid name but an email holding
    ''' an apostrophe. Each save is refused, so the count stays at the three seeded companies.
    ''' </summary>
    <Fact>
    Public Sub Firma_checks_refuse_an_empty_name_and_apostrophes()
        Using ui As New Ui(), host = Ui.OpenMain()
            ui.Add(Edit(Of SMFirma)(Sub(uc)
                                        Dim save = Sub() Ui.Find(Of Button)(uc, "cmdEnd").PerformClick()
                                        Later(uc, save, Sub() Ui.Find(Of TextBox)(uc, "tbFirmaName").Text = "O'Neill", save,
                                              Sub() Ui.Find(Of TextBox)(uc, "tbFirmaName").Text = "Neill", Sub() Ui.Find(Of TextBox)(uc, "tbFirmaEmail").Text = "o'n@x.de", save,
                                              Sub() Ui.Find(Of Button)(uc, "cmdExit").PerformClick())
                                    End Sub, ""))
            For i = 1 To 3 : ui.Add(ui.Msg()) : Next
            Menu(Ui.Find(Of DataGridView)(host.Main, "dgFirma"), "ToolStripMenuItem2")
            Assert.Equal({"Bitte geben Sie einen Firmennamen ein!", "Firmenname darf kein ' beinhalten", "Email darf kein ' beinhalten"}, ui.Messages)
            Assert.Equal(3L, DbFixture.Value("select count(*) from t_schlm_hersteller"))
        End Using
    End Sub

    ''' <summary>
    ''' Company 5 is used only by a cylinder and company 6 only by a key of system 4; company 1 is
    ''' system 4's manufacturer. A delete of each used company is refused with a message naming what
    ''' still uses it. The unused Bauer Schließtechnik is asked about, and only Yes removes it.
    ''' </summary>
    <Fact>
    Public Sub Firma_delete_is_refused_while_used_and_asks_otherwise()
        DbFixture.Exec("insert into t_schlm_hersteller (id, name, kategorie) values (5, 'Zylinderbau', 1), (6, 'Schlüsselbau', 1)")
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl, hersteller_id) values (4, 'Z1', 'Eingang', 1, 5)")
        DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl, hersteller_id) values (4, 'S1', 'Haupt', 1, 6)")
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgFirma")
            ' a right click on the delete image asks nothing
            Ui.GridClick(dg, "colDelFirma", Array.IndexOf(Names(dg, "colFirmenName"), "Bauer Schließtechnik"), MouseButtons.Right)
            ' Each tuple names the company whose delete link is clicked and the answer for the box
            ' it raises. After the No answer, all five companies must still exist.
            For Each answer In {("Hersteller AG", DialogResult.OK), ("Zylinderbau", DialogResult.OK), ("Schlüsselbau", DialogResult.OK), ("Bauer Schließtechnik", DialogResult.No), ("Bauer Schließtechnik", DialogResult.Yes)}
                ui.Add(ui.Msg(answer.Item2))
                Click(dg, "colDelFirma", Array.IndexOf(Names(dg, "colFirmenName"), answer.Item1))
                If answer.Item2 = DialogResult.No Then Assert.Equal(5L, DbFixture.Value("select count(*) from t_schlm_hersteller"))
            Next
            Assert.Equal({"Es sind noch Schließanlagen dem Hersteller/Lieferanten zugewiesen", "Es sind noch Zylinder dem Hersteller/Lieferanten zugewiesen!", "Es sind noch Schluessel dem Hersteller/Lieferanten zugewiesen!",
                          "Wollen Sie den Hersteller/Lieferant wirklich löschen?", "Wollen Sie den Hersteller/Lieferant wirklich löschen?"}, ui.Messages)
            ' Only id 3 is gone. Company 2, used only as supplier, is never clicked.
            Assert.Equal({1, 2, 5, 6}, DbFixture.Ds.RunQuery("select id from t_schlm_hersteller order by id").Rows.Cast(Of DataRow).Select(Function(x) CInt(x(0))))
            Assert.DoesNotContain("Bauer Schließtechnik", Names(dg, "colFirmenName"))
        End Using
    End Sub

    ''' <summary>
    ''' Manufacturers only show the kategorie-1 companies, and suppliers only show the kategorie-2
    ''' one. Both boxes checked show only the company with kategorie 509, and neither box lists all
    ''' four.
    ''' </summary>
    <Fact>
    Public Sub Firma_checkboxes_filter_manufacturers_and_suppliers()
        DbFixture.Exec("insert into t_schlm_hersteller (id, name, kategorie) values (9, 'Beides GmbH', 509)")
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgFirma")
            Dim ckH = Ui.Find(Of CheckBox)(host.Main, "ckHersteller"), ckL = Ui.Find(Of CheckBox)(host.Main, "ckLieferant")
            Dim shown As New List(Of String)
            For Each state In {(True, False), (False, True), (True, True), (False, False)}
                ckH.Checked = state.Item1 : ckL.Checked = state.Item2
                Ui.Pump()
                ' The names are sorted before joining, so the grid's row order does not affect the
                ' result.
                shown.Add(Join(Names(dg, "colFirmenName").OrderBy(Function(x) x).ToArray, ","))
            Next
            Assert.Equal({"Bauer Schließtechnik,Hersteller AG", "Lieferant KG", "Beides GmbH", "Bauer Schließtechnik,Beides GmbH,Hersteller AG,Lieferant KG"}, shown)
        End Using
    End Sub

    ''' <summary>
    ''' Only the REG_1_schluesselart values are listed, not the zylinderart ones. Adding HS twice
    ''' gives success and then "Eintrag schon vorhanden". The GS long text is changed in the bound
    ''' table, and this type's ES is deleted on Yes. After a save, the zylinderart rows, including
    ''' their own ES, are unchanged.
    ''' </summary>
    <Fact>
    Public Sub Lookup_from_the_key_editor_adds_edits_and_deletes_values_of_its_type()
        DbFixture.Exec("insert into t_schlm_lookup (type, short, long) values ('REG_1_schluesselart', 'GS', 'Generalschlüssel'), ('REG_1_schluesselart', 'ES', 'Einzelschlüssel'), ('REG_1_zylinderart', 'ES', 'Einsteckzylinder'), ('REG_1_zylinderart', 'GS', 'Gusszylinder')")
        Dim listed As String() = Nothing, grid As DataGridView = Nothing
        Using ui As New Ui(), host = Ui.OpenMain()
            ui.Add(Edit(Of SMSchluesselEdit)(Sub(uc)
                                                 ' The key editor is only the way in: its posted
                                                 ' steps click PictureBox1 through the protected
                                                 ' Control.OnClick, then close it with cmdExit.
                                                 Later(uc, Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Ui.Find(Of PictureBox)(uc, "PictureBox1"), {EventArgs.Empty}),
                                                       Sub() Ui.Find(Of Button)(uc, "cmdExit").PerformClick())
                                             End Sub, ""))
            ui.Add(Edit(Of LookupBearbeiten)(Sub(uc)
                                                 grid = Ui.Find(Of DataGridView)(uc, "dgLookup")
                                                 listed = Names(grid, "colWiLong")
                                                 Dim add = Sub()
                                                               Ui.Find(Of TextBox)(uc, "tbLookupShort").Text = "HS"
                                                               Ui.Find(Of TextBox)(uc, "tbLookupLong").Text = "Hauptschlüssel"
                                                               Ui.Find(Of Button)(uc, "cmdAddLookup").PerformClick()
                                                           End Sub
                                                 Later(uc, add, add, Sub() CType(grid.DataSource, DataTable).Select("short = 'GS'")(0)("long") = "Generalhauptschlüssel",
                                                       Sub() Click(grid, "colDelLookup", Array.IndexOf(Names(grid, "colWiShort"), "ES")),
                                                       Sub() Ui.Find(Of Button)(uc, "cmdSave").PerformClick(), Sub() Ui.Find(Of Button)(uc, "cmdExit").PerformClick())
                                             End Sub, ""))
            ' Answers in the order the boxes come: OK for each of the two adds, then Yes for the
            ' delete question. The save adds no recorded box.
            ui.Add(ui.Msg()) : ui.Add(ui.Msg()) : ui.Add(ui.Msg(DialogResult.Yes))
            Menu(Ui.Find(Of DataGridView)(host.Main, "dgSchluessel"), "ToolStripMenuItem1")
            Assert.Equal({"Einzelschlüssel", "Generalschlüssel"}, listed.OrderBy(Function(x) x))
            Assert.Equal({"Speicherung erfolgreich", "Eintrag schon vorhanden", "Wollen Sie den Lookupwert wirklich löschen?"}, ui.Messages)
            Assert.Equal({"REG_1_schluesselart:GS=Generalhauptschlüssel", "REG_1_schluesselart:HS=Hauptschlüssel", "REG_1_zylinderart:ES=Einsteckzylinder", "REG_1_zylinderart:GS=Gusszylinder"},
                         DbFixture.Ds.RunQuery("select type || ':' || short || '=' || long from t_schlm_lookup where long is not null order by 1").Rows.Cast(Of DataRow).Select(Function(x) CStr(x(0))))
        End Using
    End Sub

    ''' <summary>
    ''' The first Exit after an in-grid edit asks about discarding, and No keeps the editor open.
    ''' Save then stores "Anders". The second Exit raises no box, since only one message is
    ''' recorded.
    ''' </summary>
    <Fact>
    Public Sub Lookup_grid_edit_enables_save_and_close_asks_before_discarding()
        DbFixture.Exec("insert into t_schlm_lookup (type, short, long) values ('REG_1_schluesselart', 'GS', 'Generalschlüssel')")
        Using ui As New Ui(), host = Ui.OpenMain()
            ui.Add(Edit(Of SMSchluesselEdit)(Sub(uc)
                                                 Later(uc, Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Ui.Find(Of PictureBox)(uc, "PictureBox1"), {EventArgs.Empty}),
                                                       Sub() Ui.Find(Of Button)(uc, "cmdExit").PerformClick())
                                             End Sub, ""))
            ui.Add(Edit(Of LookupBearbeiten)(Sub(uc)
                                                 ' the only row is edited in the grid and never left
                                                 Dim grid = Ui.Find(Of DataGridView)(uc, "dgLookup")
                                                 Dim exitButton = Sub() Ui.Find(Of Button)(uc, "cmdExit").PerformClick()
                                                 Later(uc, Sub()
                                                               grid.CurrentCell = grid.Rows(0).Cells("colWiLong")
                                                               grid.BeginEdit(True)
                                                               grid.EditingControl.Text = "Anders"
                                                               grid.EndEdit()
                                                           End Sub, exitButton, Sub() Ui.Find(Of Button)(uc, "cmdSave").PerformClick(), exitButton)
                                             End Sub, ""))
            ui.Add(ui.Msg(DialogResult.No))
            Menu(Ui.Find(Of DataGridView)(host.Main, "dgSchluessel"), "ToolStripMenuItem1")
            Assert.Equal({"Wollen Sie die Änderungen wirklich verwerfen?"}, ui.Messages)
            Assert.Equal("Anders", DbFixture.Value("select long from t_schlm_lookup where type = 'REG_1_schluesselart'"))
        End Using
    End Sub

    ''' <summary>
    ''' Key K1 of system 4 has two holders, and K2 of system 5 has none. The holder cell is expected
    ''' to list each name followed by a comma. Only visible rows are read, so the filter "Tor"
    ''' leaves just K2's row.
    ''' </summary>
    <Fact>
    Public Sub Key_search_lists_all_keys_with_system_and_holders_and_filters()
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, obj_id) values (5, 'Anlage Süd', 'S1', '200002', '0007')")
        DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl) values (4, 'K1', 'Haupt', 2), (5, 'K2', 'Tor', 1)")
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) values (4, 'K1', '0001001', '01-02-2026'), (4, 'K1', '0001002', '01-02-2026')")
        Dim rows As String() = Nothing, filtered As String() = Nothing
        Using ui As New Ui(), host = Ui.OpenMain()
            ui.Add(Ui.Dlg(Of FSchliessanlageSuche)(Sub(f)
                                                       Dim dg = Ui.Find(Of DataGridView)(f, "dgAlleSchliessanlagen")
                                                       Dim show = Function() dg.Rows.Cast(Of DataGridViewRow).Where(Function(x) x.Visible).Select(Function(x) CStr(x.Cells("colNAME").Value & "|" & x.Cells("colSCHLUESSELNR").Value & "|" & x.Cells("colzugewiesenePerson").Value)).ToArray
                                                       rows = show()
                                                       Dim box = Ui.Find(Of TORTERIO.DataGridFilterBox)(f, "DataGridFilterBox1")
                                                       ' FilterDelay is set to 0 before Text, and the rows
                                                       ' are read right after the text is set.
                                                       box.FilterDelay = 0
                                                       box.Text = "Tor"
                                                       filtered = show()
                                                       f.BeginInvoke(New Action(Sub() Ui.Find(Of Button)(f, "cmdClose").PerformClick()))
                                                   End Sub))
            ' The search dialog opens from bSchlSuche; its handler reads the grid and posts
            ' cmdClose.
            Ui.Find(Of Button)(host.Main, "bSchlSuche").PerformClick()
            Assert.Equal({"Anlage Nord|K1|Müller, Hans,Schmidt, Eva,", "Anlage Süd|K2|"}, rows)
            Assert.Equal({"Anlage Süd|K2|"}, filtered)
        End Using
    End Sub

    <Fact>
    Public Sub Rights_limit_properties_by_project_and_lock_the_editors_above_level_300()
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, obj_id) values (5, 'Anlage Süd', 'S1', '200002', '0007')")
        ' At level 300, with the extra policy on "Schluessel|200002", the grid still shows both
        ' systems. The property combo of the new-system editor, however, is expected to list only
        ' "xxx" and 100001, leaving out 200002.
        DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(300, True, True)
        DRARALIOSecurityProvider.Policies("Schluessel|200002") = New DRARALIOSecurityPolicy(300, True, False)
        Dim liegenschaften As String = Nothing, locked As New List(Of Boolean)
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgAnlagen")
            Assert.Equal(2, dg.Rows.Count)
            ui.Add(Edit(Of SMAnalgeEdit)(Sub(uc) liegenschaften = Items(Ui.Find(Of ComboBox)(uc, "cbLiegenschaft"), "liegid"), "cmdExit"))
            Menu(dg, "HinzufuegenToolStripMenuItem")
            Assert.Equal("xxx,100001", liegenschaften)
        End Using
        ' At level 500 the delete column is hidden. Both editors open with TableLayoutPanel1
        ' disabled and their save button hidden, and no message is raised.
        DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(500, True, True)
        Using ui As New Ui(), host = Ui.OpenMain()
            Assert.False(Ui.Find(Of DataGridView)(host.Main, "dgAnlagen").Columns("coldel").Visible)
            ui.Add(Edit(Of SMAnalgeEdit)(Sub(uc) locked.AddRange({Ui.Find(Of TableLayoutPanel)(uc, "TableLayoutPanel1").Enabled, Ui.Find(Of Button)(uc, "cmdSave").Visible}), "cmdExit"))
            ui.Add(Edit(Of SMFirma)(Sub(uc) locked.AddRange({Ui.Find(Of TableLayoutPanel)(uc, "TableLayoutPanel1").Enabled, Ui.Find(Of Button)(uc, "cmdEnd").Visible}), "cmdExit"))
            Click(Ui.Find(Of DataGridView)(host.Main, "dgAnlagen"), "colSAName", 0)
            Click(Ui.Find(Of DataGridView)(host.Main, "dgFirma"), "colFirmenName", 0)
            Assert.Equal({False, False, False, False}, locked)
            Assert.Empty(ui.Messages)
        End Using
        ' Above level 500 a room id too short to name a property hides every system.
        DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(600, True, True)
        ' Assigns the room id '1000' to the current user's PNR, passed as @p0.
        DbFixture.Exec("insert into t_fm_belegung (pnr, rkv_id) values (@p0, '1000')", DRARALIOSecurityProvider.CurrentUser.PNR)
        Using ui As New Ui(), host = Ui.OpenMain()
            Assert.Equal(0, Ui.Find(Of DataGridView)(host.Main, "dgAnlagen").Rows.Count)
        End Using
    End Sub

End Class
