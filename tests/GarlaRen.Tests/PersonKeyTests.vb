Imports System.Drawing
Imports System.Reflection
Imports GarlaRen
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.BLL.Persons

''' <summary>Issue, return and loss of keys for persons and companies.</summary>
<Collection("ui")>
Public Class PersonKeyTests

    ''' <summary>
    ''' xUnit creates a new instance of the class for every fact, so this constructor runs before
    ''' each test and every test starts from the same cleared and seeded database.
    ''' </summary>
    Public Sub New()
        ' A German culture makes date and number conversions in the form code and in the test,
        ' such as the dd.MM.yyyy texts compared below and CDate on seed values, use day.month.year
        ' order.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        ' Clearing first keeps rows from an earlier test out of counts such as the "all copies
        ' given" check.
        DbFixture.Clear()
        ' Seed persons: pnr 0001001 and 0001002 with dvernr 0, and pnr 9000001 with dvernr 1,
        ' which is the one the row colour test expects in red text.
        DbFixture.Exec("insert into t_fms_person (pnr, ident, dvernr, email) values ('0001001', 'Müller, Hans', 0, 'mueller@x.de'), ('0001002', 'Schmidt, Eva', 0, null), ('9000001', 'Extern, Karl', 1, null)")
        ' The company gets autoid 5, so its return history is later looked up under pnr '5'.
        DbFixture.Exec("insert into t_firmenverwaltung (autoid, firma, ort) values (5, 'Wachdienst GmbH', 'Köln')")
        ' Two active systems with ids 1 and 2; OpenMain selects 1, so the key in system 2 shows up
        ' only through the person tab's return dialog.
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, obj_id, inaktiv) values (1, 'Anlage Nord', 'N1', '100001', '0001', false), (2, 'Anlage Süd', 'S1', '100001', '0001', false)")
        ' The copy counts drive the issue checks: S1 has 5 copies, S2 only 1 (one issue exhausts
        ' it), and T1 belongs to system 2.
        DbFixture.Exec("insert into t_schlm_schluessel (id, anlagen_id, schluessel_nr, schl_name, schl_anzahl, schl_verlust, schl_defekt) values (1, 1, 'S1', 'Haupt', 5, 0, 0), (2, 1, 'S2', 'Keller', 1, 0, 0), (3, 2, 'T1', 'Tor', 2, 0, 0)")
        ' Only S1 has sub-keys, numbered 1 and 2, which is why every sub-key test issues S1.
        DbFixture.Exec("insert into t_schlm_schluessel_unterschluessel (anlagen_id, schluessel_nr, uschluessel_nr) values (1, 'S1', '1'), (1, 'S1', '2')")
        ' the confirmations' logo
        Dim logos = IO.Path.Combine(TORTERIO.PlugInLib.PlugInManager.ReportsPath, "Logos")
        ' CreateDirectory does nothing when the folder already exists, and the overwrite flag on
        ' Copy lets every test recopy the file without an exists error.
        IO.Directory.CreateDirectory(logos)
        IO.File.Copy(IO.Path.Combine(DbFixture.Repo, "src", "Resources", "Blank.png"), IO.Path.Combine(logos, "LogoSMKopf.png"), True)
    End Sub

    ' ---- helpers ----

    Private Shared Function OpenMain() As Start.HostForm
        ' Each test opens a fresh main window and selects system 1; the pump lets the
        ' selection-change handlers refill the grids before the test reads them.
        Dim host = Ui.OpenMain()
        Ui.Find(Of ComboBox)(host.Main, "cbSchliessanlage").SelectedValue = 1
        Ui.Pump()
        Return host
    End Function

    Private Shared Function Grid(ByVal parent As Control, ByVal name As String) As DataGridView
        Return Ui.Find(Of DataGridView)(parent, name)
    End Function

    Private Shared Function RowOf(ByVal dg As DataGridView, ByVal column As String, ByVal value As String) As Integer
        ' Returns the index of the first row whose bound DataRowView value, turned into text by
        ' CStr, equals value. For example, a boolean column matches "True". First throws when
        ' nothing matches, so a missing row fails the test at once.
        Return dg.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(CType(r.DataBoundItem, DataRowView)(column)) = value).Index
    End Function

    ''' <summary>Raises the grid's cell content click as a user click on the column's cell in the row.</summary>
    Private Shared Sub ClickCell(ByVal dg As DataGridView, ByVal column As String, ByVal row As Integer)
        ' The current cell is placed on the first visible column, because DataGridView refuses an
        ' invisible current cell; this moves the current row to the clicked one.
        dg.CurrentCell = dg.Rows(row).Cells(dg.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index)
        ' The row is also selected, so the handler sees the clicked row both through the current
        ' cell and through the selection.
        dg.Rows(row).Selected = True
        ' Raise calls the grid's protected OnCellContentClick, which fires CellContentClick as a
        ' real click would; the column index is looked up by the column's name.
        Ui.Raise(dg, "OnCellContentClick", New DataGridViewCellEventArgs(dg.Columns(column).Index, row))
    End Sub

    ''' <summary>Runs the action after the handler returned, so that a dialog it opens finds the next handler.</summary>
    Private Shared Sub Later(ByVal f As Form, ByVal act As Action)
        ' An error closes the window, so that the test fails on its checks instead of hanging.
        f.BeginInvoke(Sub()
                    Try
                    act()
                    Catch ex As Exception
                    ' The exception is swallowed here, so writing it to the error stream is the
                    ' only trace of the cause in the test output.
                    Console.Error.WriteLine(ex.ToString)
                    f.Close()
                    End Try
                    End Sub)
    End Sub

    Private Shared Function PickPersons(ParamArray pnrs As String()) As Func(Of Form, Boolean)
        ' The handler for the person selector ticks exactly the given pnrs and unticks every other
        ' row, then confirms with OK; called with no pnrs it confirms an empty choice.
        Return Ui.Dlg(Of PersonSelector)(Sub(p)
                            For Each r As DataRow In p.Persons.Rows
                            r("auswahl") = pnrs.Contains(CStr(r("pnr")))
                            Next
                            p.cmdOK.PerformClick()
                        End Sub)
    End Function

    Private Shared Function PickRow(ByVal key As String) As Func(Of Form, Boolean)
        Return Ui.Dlg(Of FAuswahl)(Sub(a)
                        ' The choice is made by moving the current cell to the row whose pnr
                        ' equals key before OK; RowOf throws if that pnr is not listed.
                        a.Grid.CurrentCell = a.Grid.Rows(RowOf(a.Grid, "pnr", key)).Cells(0)
                        a.cmdOK.PerformClick()
                        End Sub)
    End Function

    ''' <summary>Closes the next plain window (a confirmation) and notes the user control it holds.</summary>
    Private Shared Function CloseWindow(ByVal shown As List(Of String)) As Func(Of Form, Boolean)
        Return Ui.Dlg(Of Form)(Sub(f)
                        ' Confirmation windows host a user control as their first child, so its
                        ' type name is recorded, for example "Bestaetigung"; a window without
                        ' children records its own type name.
                        shown.Add(If(f.Controls.Count > 0, f.Controls(0).GetType.Name, f.GetType.Name))
                        f.Close()
                    End Sub)
    End Function

    Private Shared Function Count(ByVal sql As String, ParamArray values As Object()) As Integer
        ' Returns any integer scalar, not just counts: ids and 0/1 flag columns are read through
        ' it too. The values are bound in order as @p0, @p1 and so on.
        Return CInt(DbFixture.Value(sql, values))
    End Function

    ''' <summary>FUnterschluessel's grid and buttons (the form names none of its controls).</summary>
    Private Shared Function USub(ByVal f As Form) As DataGridView
        Return f.Controls.OfType(Of DataGridView).First
    End Function
    Private Shared Function UButton(ByVal f As Form, ByVal text As String) As Button
        ' The buttons sit inside panels and are found by their caption, such as "OK" or
        ' "Abbrechen"; First throws if no caption matches.
        Return f.Controls.OfType(Of Panel).SelectMany(Function(p) p.Controls.OfType(Of Button)).First(Function(b) b.Text = text)
    End Function

    ' ---- Schlüssel ausgeben ----

    <Fact>
    Public Sub Issue_key_to_a_person_with_sub_key_and_reminder()
        ' Using disposes both the main window and the handler queue when the test ends, even when
        ' an assert fails.
        Using host = OpenMain(), ui As New Ui()
            Dim shown As New List(Of String)
            ' The handlers are added in the order the windows appear: issue dialog, person
            ' selector, sub-key picker, success message, confirmation. The work is deferred so the
            ' dialogs that the save click opens find the handlers queued after this one.
            ui.Add(Ui.Dlg(Of Form)(Sub(f)
                        Later(f, Sub()
                            ' Clicking cmdObjManInt is what opens the person selector handled by
                            ' PickPersons below.
                            Ui.Find(Of Button)(f, "cmdObjManInt").PerformClick()
                            Ui.Find(Of TextBox)(f, "tbAnmerkung").Text = "neu"
                            Ui.Find(Of CheckBox)(f, "chkUnterschluessel").Checked = True
                            Dim dtp = Ui.Find(Of DateTimePicker)(f, "dtpErinnerung")
                            dtp.Checked = True
                            dtp.Value = New Date(2027, 1, 13)
                            ' The stored reminder combines the picker's day with NudHour as the
                            ' hour, so 9 gives 09:00 on that day, as checked below.
                            Ui.Find(Of NumericUpDown)(f, "NudHour").Value = 9
                            Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                            End Sub)
                        End Sub))
            ui.Add(PickPersons("0001001"))
            ui.Add(Ui.Dlg(Of FUnterschluessel)(Sub(u)
                            ' The single row takes sub-key 2, one of the two seeded for S1.
                            USub(u).Rows(0).Cells("colUnterschluessel").Value = "2"
                            UButton(u, "OK").PerformClick()
                            End Sub))
            ui.Add(ui.Msg())
            ui.Add(CloseWindow(shown))
            Dim dg = Grid(host.Main, "dgSchluessel")
            ClickCell(dg, "colKeyPerZuweisen", RowOf(dg, "schluessel_nr", "S1"))
            Assert.Equal("Die Speicherung war erfolgreich", ui.Messages(0))
            Assert.Equal({"Bestaetigung"}, shown)
            ' The scalar is the id of the new assignment; the query also confirms that the sub-key
            ' went into schluessel_unternr for system 1.
            Dim id = Count("select id from t_schlm_zuweisung_personal where personal_id = '0001001' and schluessel_nr = 'S1' and schluessel_unternr = '2' and anlagen_id = 1")
            ' History rows link to the assignment through schluesselautoid, and they keep the
            ' remark in newvalue and the sub-key number.
            Assert.Equal(1, Count("select count(*) from t_schlm_historie where schluesselautoid = @p0 and art = 'Übergabe' and newvalue = 'neu' and unterschluesselnr = '2'", id))
            Assert.Equal(1, Count("select count(*) from t_schlm_historie_erweitert where pnr = '0001001' and aktion2 = 'Ausgabe'"))
            ' The reminder's schluessel text joins system id, key number and pnr with dashes, here
            ' 1, S1 and 0001001.
            Assert.Equal(New Date(2027, 1, 13, 9, 0, 0), CDate(DbFixture.Value("select erinnerungsdt from t_fm_termine where zuid = @p0 and schluessel = '1-S1-0001001'", id)))
            ' The person grid is refilled after the issue and lists exactly the one new holder.
            Assert.Equal({"Müller, Hans"}, Grid(host.Main, "dgPersonal").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colPersonalName").Value)))
        End Using
    End Sub

    <Fact>
    Public Sub Issue_checks_and_sub_key_cancel_roll_back()
        Using host = OpenMain(), ui As New Ui()
            Dim dg = Grid(host.Main, "dgSchluessel")
            ' no person; two persons with two copies; sub-keys cancelled (nothing saved, the window stays open)
            ui.Add(Ui.Dlg(Of Form)(Sub(f)
                        Later(f, Sub()
                            Dim save = Ui.Find(Of Button)(f, "cmdSave")
                            ' The first save has no person chosen and gives the first message.
                            save.PerformClick()
                            Ui.Find(Of Button)(f, "cmdObjManInt").PerformClick()
                            Ui.Find(Of NumericUpDown)(f, "tbAnzahl").Value = 2
                            ' Two copies with two persons chosen are refused with the second
                            ' message.
                            save.PerformClick()
                            Ui.Find(Of NumericUpDown)(f, "tbAnzahl").Value = 1
                            Ui.Find(Of CheckBox)(f, "chkUnterschluessel").Checked = True
                            ' One copy with sub-keys on opens the sub-key picker; its cancel leads
                            ' to the third message, "not successful".
                            save.PerformClick()
                            ' Closing the window ends the modal issue dialog, so ClickCell returns
                            ' and the asserts run.
                            Ui.Find(Of Button)(f, "cmdExit").PerformClick()
                            End Sub)
                        End Sub))
            ui.Add(ui.Msg())
            ui.Add(PickPersons("0001001", "9000001"))
            ui.Add(ui.Msg())
            ui.Add(Ui.Dlg(Of FUnterschluessel)(Sub(u) UButton(u, "Abbrechen").PerformClick()))
            ui.Add(ui.Msg())
            ClickCell(dg, "colKeyPerZuweisen", RowOf(dg, "schluessel_nr", "S1"))
            Assert.Equal("Bitte wählen Sie eine Person oder eine Firma aus", ui.Messages(0))
            Assert.StartsWith("Mehrfachschlüsselausgabe ist nur möglich", ui.Messages(1))
            Assert.StartsWith("Die Speicherung nicht erfolgreich", ui.Messages(2))
            ' Both tables stay empty: neither the refused saves nor the cancelled sub-key choice
            ' may leave an assignment or a history row behind.
            Assert.Equal(0, Count("select count(*) from t_schlm_zuweisung_personal"))
            Assert.Equal(0, Count("select count(*) from t_schlm_historie"))
        End Using
    End Sub

    <Fact>
    Public Sub Issue_all_copies_given_and_duplicate_sub_key_refused()
        ' S2 has one copy and this row holds it, so the first click on S2 only shows a message and
        ' opens no issue dialog.
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) values (1, 'S2', '0001002', '01-02-2026')")
        Using host = OpenMain(), ui As New Ui()
            Dim dg = Grid(host.Main, "dgSchluessel")
            ui.Add(ui.Msg())
            ClickCell(dg, "colKeyPerZuweisen", RowOf(dg, "schluessel_nr", "S2"))
            ' Exactly one message at this point shows that no other dialog or message came before
            ' the refusal.
            Assert.Equal({"Es wurden bereits alle Schlüssel vergeben"}, ui.Messages)
            ' two copies for one person: the same sub-key twice is refused, then distinct ones are taken
            ui.Add(Ui.Dlg(Of Form)(Sub(f)
                        Later(f, Sub()
                            Ui.Find(Of Button)(f, "cmdObjManInt").PerformClick()
                            Ui.Find(Of NumericUpDown)(f, "tbAnzahl").Value = 2
                            ' Two copies with sub-keys on give the picker one row per copy.
                            Ui.Find(Of CheckBox)(f, "chkUnterschluessel").Checked = True
                            Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                            End Sub)
                        End Sub))
            ui.Add(PickPersons("0001001"))
            ui.Add(Ui.Dlg(Of FUnterschluessel)(Sub(u)
                            Later(u, Sub()
                                USub(u).Rows(0).Cells("colUnterschluessel").Value = "1"
                                ' The same sub-key in both rows is refused with the second
                                ' message, and the picker stays open, so the next OK in the same
                                ' deferred action still finds it.
                                USub(u).Rows(1).Cells("colUnterschluessel").Value = "1"
                                UButton(u, "OK").PerformClick()
                                USub(u).Rows(1).Cells("colUnterschluessel").Value = "2"
                                ' Distinct sub-keys 1 and 2 are accepted and produce the success
                                ' message.
                                UButton(u, "OK").PerformClick()
                                End Sub)
                            End Sub))
            ui.Add(ui.Msg())
            ui.Add(ui.Msg())
            ui.Add(CloseWindow(New List(Of String)))
            ClickCell(dg, "colKeyPerZuweisen", RowOf(dg, "schluessel_nr", "S1"))
            Assert.Equal("Ein Unterschlüssel kann nur einmal vergeben werden.", ui.Messages(1))
            Assert.Equal("Die Speicherung war erfolgreich", ui.Messages(2))
            ' string_agg is PostgreSQL; one assignment row is written per copy, each with its own
            ' sub-key, giving "1,2".
            Assert.Equal("1,2", CStr(DbFixture.Value("select string_agg(schluessel_unternr, ',' order by schluessel_unternr) from t_schlm_zuweisung_personal where personal_id = '0001001'")))
            ' issued and lost copies above the count are refused too
            DbFixture.Exec("update t_schlm_schluessel set schl_verlust = 1 where schluessel_nr = 'S2'")
            ui.Add(ui.Msg())
            ' A handler that only closes a window is queued, so the click cannot block if the
            ' issue dialog opens; the result is then judged by the last message.
            ui.Add(Ui.Dlg(Of Form)(Sub(f) f.Close()))
            ClickCell(dg, "colKeyPerZuweisen", RowOf(dg, "schluessel_nr", "S2"))
            Assert.Equal("Es wurden bereits alle Schlüssel vergeben", ui.Messages.Last)
        End Using
    End Sub

    ' ---- Rückgabe ----

    Private Shared Sub Holders()
        ' Fixed assignments: id 1 is person 0001001 with sub-key 1, id 2 is person 0001002, id 3
        ' is company 5 with no person, and id 4 is T1 in system 2. The three S1 holders become the
        ' three nodes of the return tree.
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (id, anlagen_id, schluessel_nr, schluessel_unternr, personal_id, firmenid, datum, reservierung) values (1, 1, 'S1', '1', '0001001', null, '01-02-2026', false), (2, 1, 'S1', null, '0001002', null, '01-02-2026', false), (3, 1, 'S1', null, null, 5, '01-02-2026', false), (4, 2, 'T1', null, '0001001', null, '01-02-2026', false)")
        ' Restarting the identity at 10 keeps rows inserted without an id clear of the fixed ids 1
        ' to 5 used by these tests.
        DbFixture.Exec("alter table t_schlm_zuweisung_personal alter column id restart with 10")
        ' The reminder belongs to assignment 1, and returning that key has to delete it.
        DbFixture.Exec("insert into t_fm_termine (modul, tername, terkategorie, zuid, schluessel, erinnerungsdt) values ('Schlüsselmanagement', 'SchlüsselausgabeErinnerung', 'SchlüsselausgabeErinnerung', 1, '1-S1-0001001', '2027-01-13')")
    End Sub

    ''' <summary>Ticks the tree nodes whose text starts with one of the texts, picks the kind, saves (later).</summary>
    Private Shared Sub ReturnKeys(ByVal f As Form, ByVal tree As String, ByVal kind As String, ByVal confirm As Boolean, ParamArray texts As String())
        Later(f, Sub()
                    For Each n As TreeNode In Ui.Find(Of TreeView)(f, tree).Nodes
                    ' Top-level nodes are matched by prefix because node texts can carry a suffix,
                    ' such as " - 1" for a sub-key; every node not matched is unticked.
                    n.Checked = texts.Any(Function(t) n.Text.StartsWith(t))
                    Next
                    Ui.Find(Of RadioButton)(f, kind).Checked = True
                    ' With ckBestaetigung ticked, the save prints a confirmation, so each such
                    ' call needs a Ui.Report handler queued after it.
                    Ui.Find(Of CheckBox)(f, "ckBestaetigung").Checked = confirm
                    Ui.Find(Of TextBox)(f, "tbAnmerkung").Text = "zurück"
                    Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Return_key_loss_and_defect_with_confirmation()
        Holders()
        Using host = OpenMain(), ui As New Ui()
            Dim dg = Grid(host.Main, "dgSchluessel")
            Dim nodes As New List(Of String), texts As New List(Of String)
            ui.Add(Ui.Dlg(Of Form)(Sub(f)
                        ' The node texts are read at once, before the deferred ReturnKeys changes
                        ' anything.
                        nodes.AddRange(Ui.Find(Of TreeView)(f, "TVKeyRueckgabe").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                        ReturnKeys(f, "TVKeyRueckgabe", "radKeyVerlust", True, "Müller")
                        End Sub))
            ' The report handler collects the printed confirmation's parameter texts into texts,
            ' one entry per report.
            ui.Add(Ui.Report(texts))
            ClickCell(dg, "colKeyRueckgabe", RowOf(dg, "schluessel_nr", "S1"))
            Assert.Contains("Bestaetigung = Verlustbestätigung", texts(0))
            Assert.Contains("TextEmpfRueck = Verlustmeldung durch", texts(0))
            Assert.Contains("Nummer=S1 - 1 (Anzahl:1)", texts(0))
            ' The person holding a sub-key is shown with " - 1" after the name, and the company by
            ' its name alone; sorting makes the check independent of tree order.
            Assert.Equal({"Müller, Hans - 1", "Schmidt, Eva", "Wachdienst GmbH"}, nodes.OrderBy(Function(x) x))
            ' A loss deletes assignment 1, raises the key's schl_verlust to 1, writes a 'Verlust'
            ' history row with the remark and sub-key, and removes the assignment's reminder.
            Assert.Equal(0, Count("select count(*) from t_schlm_zuweisung_personal where id = 1"))
            Assert.Equal(1, Count("select schl_verlust from t_schlm_schluessel where id = 1"))
            Assert.Equal(1, Count("select count(*) from t_schlm_historie where schluesselautoid = 1 and art = 'Verlust' and pnr = '0001001' and newvalue = 'zurück' and unterschluesselnr = '1'"))
            Assert.Equal(0, Count("select count(*) from t_fm_termine"))
            ' the company's key comes back defective, with its confirmation
            ui.Add(Ui.Dlg(Of Form)(Sub(f) ReturnKeys(f, "TVKeyRueckgabe", "radKeyDefekt", True, "Wachdienst")))
            ui.Add(Ui.Report(texts))
            ClickCell(dg, "colKeyRueckgabe", RowOf(dg, "schluessel_nr", "S1"))
            Assert.Contains("Bestaetigung = Rückgabebestätigung(Defekt)", texts(1))
            Assert.Contains("AusgegebenAn = Rückgabe von Wachdienst GmbH", texts(1))
            Assert.Contains("TextDatum = Datum der Rückgabe", texts(1))
            Assert.Equal(1, Count("select schl_defekt from t_schlm_schluessel where id = 1"))
            ' Only assignment 2 is left in system 1; assignment 4 is in system 2 and is outside
            ' this query.
            Assert.Equal({"2"}, DbFixture.Ds.RunQuery("select id from t_schlm_zuweisung_personal where anlagen_id = 1").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
            ' Company returns go into the extended history under the company's autoid as pnr, here
            ' '5'.
            Assert.Equal(1, Count("select count(*) from t_schlm_historie_erweitert where pnr = '5' and aktion2 = 'Rückgabe/Defekt'"))
            ' a holder who is no longer in the person table comes back under the assignment's id
            DbFixture.Exec("insert into t_schlm_zuweisung_personal (id, anlagen_id, schluessel_nr, personal_id, datum, reservierung) values (5, 1, 'S1', '0009999', '01-02-2026', false)")
            ' No confirmation is ticked, so no report handler is queued for this return.
            ui.Add(Ui.Dlg(Of Form)(Sub(f) ReturnKeys(f, "TVKeyRueckgabe", "radKeyNormal", False, "Person ist nicht mehr")))
            ClickCell(dg, "colKeyRueckgabe", RowOf(dg, "schluessel_nr", "S1"))
            Assert.Equal(0, Count("select count(*) from t_schlm_zuweisung_personal where id = 5"))
            ' The history row uses the assignment's id 5 and keeps the stored pnr, even though no
            ' person row exists for it.
            Assert.Equal(1, Count("select count(*) from t_schlm_historie where schluesselautoid = 5 and art = 'Rückgabe' and pnr = '0009999'"))
        End Using
    End Sub

    <Fact>
    Public Sub Person_tab_return_button_returns_across_systems()
        Holders()
        Using host = OpenMain(), ui As New Ui()
            Dim dg = Grid(host.Main, "dgPersonal")
            Dim shownSystem As Object = Nothing
            ui.Add(Ui.Dlg(Of Form)(Sub(f)
                        Later(f, Sub()
                            ' The value is read before the deferred code changes it, to check
                            ' which system the dialog opens on.
                            shownSystem = Ui.Find(Of ComboBox)(f, "cmbSA").SelectedValue
                            Ui.Find(Of ComboBox)(f, "cmbSA").SelectedValue = 2
                            ' In system 2 the tree lists only T1 for this person, so node 0 is
                            ' that key; switching back to system 1 has to keep this tick, so that
                            ' one save returns keys from both systems.
                            Ui.Find(Of TreeView)(f, "TVPersKeyRueck").Nodes(0).Checked = True
                            Ui.Find(Of ComboBox)(f, "cmbSA").SelectedValue = 1
                            ReturnKeys(f, "TVPersKeyRueck", "radKeyNormal", False, "S1")
                            End Sub)
                        End Sub))
            ui.Add(ui.Msg())
            ClickCell(dg, "colRueckgabe", RowOf(dg, "ident", "Müller, Hans"))
            ' A single message shows that both returns were saved in one step.
            Assert.Equal({"Zuweisung wurde gelöscht"}, ui.Messages)
            Assert.Equal(0, Count("select count(*) from t_schlm_zuweisung_personal where personal_id = '0001001'"))
            ' Two history rows, one for S1 and one for T1.
            Assert.Equal(2, Count("select count(*) from t_schlm_historie where pnr = '0001001' and art = 'Rückgabe'"))
            ' the system box shows the current system; each return is recorded under its key's own system
            Assert.Equal(1, shownSystem)
            ' || is PostgreSQL string concatenation; the result shows each return stored with its
            ' key's own system, 1 for S1 and 2 for T1.
            Assert.Equal({"S1|1", "T1|2"}, DbFixture.Ds.RunQuery("select schluesselnr || '|' || anlagenid from t_schlm_historie_erweitert where aktion2 = 'Rückgabe/Normal' order by 1").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        End Using
    End Sub

    ' ---- Welche Tür(en) ----

    <Fact>
    Public Sub Which_doors_the_person_can_lock_and_go_to_door()
        Holders()
        ' The door lookup follows key S1 to cylinder Z1 and then to the door id, through these
        ' three inserts.
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl) values (1, 'Z1', 'Eingang', 1)")
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, schluessel_nr, zylinder_nr) values (1, 'S1', 'Z1')")
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', '10000100010001T1')")
        ' The door item names its inner room by rkv_id, and that room carries its own number; the
        ' tree node text is built from the door number and the inner room's number.
        DbFixture.Exec("insert into t_items_area (rkv_id, gewerk_id, name, attributes, dwg_pfad) values ('10000100010001T1', 47, 'Tür 1', 'TUERNUMMER:T-01\nZU_RAUM_INNEN:10000100010001R1\n', 'EG.dwg'), ('10000100010001R1', 49, 'Raum 1', 'TUERSNR:R-101\n', 'EG.dwg')")
        Using host = OpenMain(), ui As New Ui()
            ' A drawing has to be chosen so that going to the door has a plan to select it in.
            host.cbZeichnung.SelectedIndex = 0
            Ui.Pump()
            Dim nodes As New List(Of String)
            ui.Add(Ui.Dlg(Of Form)(Sub(f)
                        Dim tv = Ui.Find(Of TreeView)(f, "TVRaum")
                        nodes.AddRange(tv.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                        tv.SelectedNode = tv.Nodes(0)
                        ' cmsZoomTo is not public, so it is read by reflection from the user
                        ' control that fills the dialog and then clicked.
                        CType(GetType(SMPerWelchenRaum).GetProperty("cmsZoomTo", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f.Controls(0)), ToolStripMenuItem).PerformClick()
                        Ui.Find(Of Button)(f, "cmdExit").PerformClick()
                        End Sub))
            Dim dg = Grid(host.Main, "dgPersonal")
            ClickCell(dg, "colPerWelchenRaum", RowOf(dg, "ident", "Müller, Hans"))
            Assert.Single(nodes)
            Assert.StartsWith("T-01  Innen: R-101", nodes(0))
            ' Going to the door selects the plan entry that contains the door's id.
            Assert.Contains("10000100010001T1", host.lbPlan.SelectedItem.ToString)
        End Using
    End Sub

    ' ---- FKeysToPerson ----

    ''' <summary>Ticks the key's row in FKeysToPerson (with a sub-key from the combo and a copy count).</summary>
    Private Shared Sub TickKey(ByVal f As FKeysToPerson, ByVal keyNr As String, Optional ByVal subKey As String = Nothing, Optional ByVal copies As Integer = 1)
        Dim dg = Grid(f, "dgZuweisungen")
        Dim row = RowOf(dg, "schluessel_nr", keyNr)
        Dim drv = CType(dg.Rows(row).DataBoundItem, DataRowView)
        ' minfreie on the bound row holds the number of copies to issue for that key.
        drv("minfreie") = copies
        If subKey IsNot Nothing Then
            ' The combo cell is clicked first, as a user would open it, before its sub-key value
            ' is set.
            Ui.Raise(dg, "OnCellClick", New DataGridViewCellEventArgs(dg.Columns("colKeyUnternrCmb").Index, row))
            dg.Rows(row).Cells("colKeyUnternrCmb").Value = subKey
        End If
        ' The tick is written to the cell and the content click is raised afterwards, since a
        ' plain value change does not fire the click handler.
        dg.Rows(row).Cells("colCHK").Value = True
        Ui.Raise(dg, "OnCellContentClick", New DataGridViewCellEventArgs(dg.Columns("colCHK").Index, row))
    End Sub

    <Fact>
    Public Sub Person_tab_issues_keys_with_sub_key_from_the_combo()
        Holders()
        Using host = OpenMain(), ui As New Ui()
            Dim shown As New List(Of String)
            Dim listed As New List(Of String)
            ui.Add(Ui.Dlg(Of FKeysToPerson)(Sub(f)
                            Later(f, Sub()
                                ' Only system 1 keys are offered, here S1 and S2.
                                listed.AddRange(Grid(f, "dgZuweisungen").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colKeyNr").Value)))
                                TickKey(f, "S1", "2")
                                Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                ' a second save in the same window issues only the key ticked since
                                TickKey(f, "S2")
                                Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                Ui.Find(Of Button)(f, "cmdClose").PerformClick()
                                End Sub)
                            End Sub))
            ' The handlers match the two saves: a message and then a confirmation window for each.
            ui.Add(ui.Msg())
            ui.Add(CloseWindow(shown))
            ui.Add(ui.Msg())
            ui.Add(CloseWindow(shown))
            Dim dg = Grid(host.Main, "dgPersonal")
            ClickCell(dg, "colKeyToPerson", RowOf(dg, "ident", "Schmidt, Eva"))
            Assert.Equal({"S1", "S2"}, listed)
            Assert.Equal("Speichern erfolgreich", ui.Messages(0))
            Assert.Equal({"BestaetigungPersonenAusgabe", "BestaetigungPersonenAusgabe"}, shown)
            Assert.Equal(1, Count("select count(*) from t_schlm_zuweisung_personal where personal_id = '0001002' and schluessel_unternr = '2'"))
            Assert.Equal("2", CStr(DbFixture.Value("select schluessel_unternr from t_schlm_zuweisung_personal where personal_id = '0001002' and schluessel_unternr is not null")))
            ' The issue date is stored as today's date text in dd-MM-yyyy form.
            Assert.Equal(Format(Now, "dd-MM-yyyy"), CStr(DbFixture.Value("select datum from t_schlm_zuweisung_personal where personal_id = '0001002' and schluessel_nr = 'S2'")))
            Assert.Equal(2, Count("select count(*) from t_schlm_historie where pnr = '0001002' and art = 'Übergabe'"))
        End Using
    End Sub

    <Fact>
    Public Sub Toolbar_issue_reserves_with_reminder_then_reservations_are_issued_and_removed()
        Using host = OpenMain(), ui As New Ui()
            ' The toolbar issue first asks for the person, by choosing the row with this pnr.
            ui.Add(PickRow("0001001"))
            ui.Add(Ui.Dlg(Of FKeysToPerson)(Sub(f)
                            Later(f, Sub()
                                TickKey(f, "S1", Nothing, 2)
                                ' After two ticks on the same key the first save reports that no
                                ' key is selected, so the second tick undoes the first.
                                TickKey(f, "S1", Nothing, 2)
                                Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                ' The third tick with 2 copies, saved as a reservation with a
                                ' reminder and no confirmation, creates two reserved assignments
                                ' and two reminder entries.
                                TickKey(f, "S1", Nothing, 2)
                                Ui.Find(Of CheckBox)(f, "chkReservierung").Checked = True
                                Ui.Find(Of CheckBox)(f, "chkBestaetigung").Checked = False
                                Dim dtp = Ui.Find(Of DateTimePicker)(f, "dtpErinnerung")
                                dtp.Checked = True
                                dtp.Value = New Date(2027, 3, 1)
                                Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                Ui.Find(Of Button)(f, "cmdClose").PerformClick()
                                End Sub)
                            End Sub))
            ui.Add(ui.Msg())
            ui.Add(ui.Msg())
            Ui.Find(Of Button)(host.Main, "cmdAusgabe").PerformClick()
            Assert.Equal({"Es wurde kein Schlüssel ausgewählt", "Speichern erfolgreich"}, ui.Messages)
            Assert.Equal(2, Count("select count(*) from t_schlm_zuweisung_personal where personal_id = '0001001' and reservierung"))
            ' ::date drops the time, and the reminder's description contains the person's name.
            Assert.Equal(2, Count("select count(*) from t_fm_termine where erinnerungsdt::date = '2027-03-01' and schluessel = '1-S1-0001001' and beschreibung like '%Müller, Hans%'"))
            ' on the person tab: the reserved row's context menu issues, then removes the reservation
            Dim dg = Grid(host.Main, "dgPersonal")
            ' The context menu items are found by name.
            Dim menu = Function(name As String) dg.ContextMenuStrip.Items(name)
            dg.Rows(RowOf(dg, "ident", "Müller, Hans")).Selected = True
            ' Each menu action first asks a question answered with Yes, then shows a result
            ' message.
            ui.Add(ui.Msg(DialogResult.Yes))
            ui.Add(ui.Msg())
            menu("cmnuReservierteAusgeben").PerformClick()
            ' Issuing the reservations clears the flag on every reserved assignment.
            Assert.Equal(0, Count("select count(*) from t_schlm_zuweisung_personal where reservierung"))
            ' The assignment with the lowest id is marked reserved again, and the list is reloaded
            ' so the grid shows the flag.
            DbFixture.Exec("update t_schlm_zuweisung_personal set reservierung = true where id = (select min(id) from t_schlm_zuweisung_personal)")
            host.Main.FillSMPersonenliste()
            dg.Rows(RowOf(dg, "reservierung", "True")).Selected = True
            ui.Add(ui.Msg(DialogResult.Yes))
            ui.Add(ui.Msg())
            menu("cmnuResEntfernen").PerformClick()
            Assert.Equal("Reservierung erfolgreich entfernt", ui.Messages.Last)
            ' Removing the reservation deletes that assignment, which leaves one of the two.
            Assert.Equal(1, Count("select count(*) from t_schlm_zuweisung_personal"))
        End Using
    End Sub

    ' ---- row colours ----

    <Fact>
    Public Sub Person_rows_are_coloured_by_kind_exit_and_absence()
        ' One person left in the past, one is absent for three months, and one is absent for ten
        ' days.
        DbFixture.Exec("insert into t_fms_person (pnr, ident, dvernr, ausdat, pensdt, abwvon, abwbis) values ('0001003', 'Alt, Otto', 0, '31.12.2022', null, null, null), ('0001004', 'Weg, Ute', 0, null, null, now(), now() + interval '3 months'), ('0001005', 'Kurz, Max', 0, null, null, now(), now() + interval '10 days')")
        ' Every person gets an S1 assignment, so each one appears in the person grid.
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) select 1, 'S1', pnr, '01-02-2026' from t_fms_person")
        Using host = OpenMain()
            Dim dg = Grid(host.Main, "dgPersonal")
            Dim style = Function(name As String)
                    Dim row = RowOf(dg, "ident", name)
                    ' The formatting event is raised with a fresh style for the row's pnr cell;
                    ' the handler's colours are read back from that style.
                    Dim e As New DataGridViewCellFormattingEventArgs(dg.Columns("colPnrId").Index, row, dg.Rows(row).Cells("colPnrId").Value, GetType(String), New DataGridViewCellStyle)
                    Ui.Raise(dg, "OnCellFormatting", e)
                    Return e.CellStyle
                    End Function
            ' The person with dvernr 1 is shown in red text, while a dvernr 0 person keeps the
            ' default text colour.
            Assert.Equal(Color.Red, style("Extern, Karl").ForeColor)
            Assert.Equal(Color.Empty, style("Müller, Hans").ForeColor)
            Assert.Equal(Color.LightBlue, style("Alt, Otto").BackColor)
            ' A past leaving date gives light blue, the three-month absence gives light green, and
            ' the ten-day absence gets no background colour.
            Assert.Equal(Color.LightGreen, style("Weg, Ute").BackColor)
            Assert.Equal(Color.Empty, style("Kurz, Max").BackColor)
        End Using
    End Sub

    ' ---- Bestätigungen ausdrucken / Unterschlüssel / Erinnerungsdatum ----

    <Fact>
    Public Sub Confirmations_list_persons_and_companies_print_and_save_edits()
        Holders()
        ' This customer property selects which issue confirmation report is used, as the report
        ' name checked below shows.
        PropertyService.Set("RKVView.Costumer", "OBSARIA")
        Using host = OpenMain(), ui As New Ui()
            Dim texts As New List(Of String)
            Dim listed As New List(Of String)
            ui.Add(Ui.Dlg(Of SMPersAusdrucken)(Sub(f)
                            Later(f, Sub()
                                Dim dg = Grid(f, "dgPersonal")
                                ' m_dt is a private field, so the dialog's table is read by
                                ' reflection.
                                Dim table = Function() CType(GetType(SMPersAusdrucken).GetField("m_dt", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), DataTable)
                                ' Each listed line is name|key|reminder; the key text carries its
                                ' sub-key (" - 1"), and a missing reminder gives an empty last
                                ' part.
                                listed.AddRange(table().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ident")) & "|" & CStr(r("schluessel_nr")) & "|" & If(IsDBNull(r("ErinnerungsDT")), "", CDate(r("ErinnerungsDT")).ToString("dd.MM.yyyy"))))
                                Ui.Find(Of Button)(f, "cmdAlle").PerformClick()
                                ' With all rows ticked, cmdAusgabe prints one issue confirmation
                                ' per row, which makes three reports.
                                Ui.Find(Of Button)(f, "cmdAusgabe").PerformClick()
                                Ui.Find(Of Button)(f, "cmdKeine").PerformClick()
                                dg.Rows(RowOf(dg, "ident", "Müller, Hans")).Cells("colCkKey").Value = True
                                ' With only one row ticked, the loss confirmation is the fourth
                                ' report.
                                Ui.Find(Of Button)(f, "cmdVerlust").PerformClick()
                                Dim cell = Function(c As String) dg.Rows(RowOf(dg, "ident", "Schmidt, Eva")).Cells(c)
                                cell("colUkey").Value = "1"
                                ' EndEdit commits the cell value to the bound row before the save
                                ' reads it.
                                CType(cell("colUkey").OwningRow.DataBoundItem, DataRowView).EndEdit()   ' the user leaves the row
                                ' Sub-key 1 is refused because assignment 1 already holds sub-key
                                ' 1 of S1.
                                Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                cell("colUkey").Value = "7"
                                cell("colErinnDat").Value = "01.06.2027"
                                CType(cell("colUkey").OwningRow.DataBoundItem, DataRowView).EndEdit()
                                ' Sub-key 7 is free, so this save stores it together with the new
                                ' reminder date.
                                Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                Ui.Find(Of Button)(f, "cmdExit").PerformClick()
                                End Sub)
                            End Sub))
            ' One report handler is queued for each of the four prints.
            For i = 1 To 4
                ui.Add(Ui.Report(texts))
            Next
            ' The two messages are the refusal and the success message of the two saves.
            ui.Add(ui.Msg())
            ui.Add(ui.Msg())
            Dim page = Grid(host.Main, "dgPersonal").Parent
            ' The loop climbs the parents up to the tab page holding the person grid, which is
            ' then selected so that its buttons act on that tab.
            While Not TypeOf page Is TabPage
                page = page.Parent
            End While
            CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
            Ui.Pump()
            Ui.Find(Of Button)(host.Main, "cmdAlle").PerformClick()
            ' The print button opens the confirmation dialog handled above.
            Ui.Find(Of Button)(host.Main, "cmdBestDrucken").PerformClick()
            Assert.Equal({"Müller, Hans|S1 - 1|13.01.2027", "Schmidt, Eva|S1|", "Wachdienst GmbH|S1|"}, listed.OrderBy(Function(x) x))
            Assert.Equal(4, texts.Count)
            ' Only the first three reports are issue confirmations; the fourth is the loss
            ' confirmation.
            Assert.All(texts.Take(3), Sub(t) Assert.Contains("Bericht: GarlaRen.ReportAusgabe_OBSARIA.rdlc", t))
            Assert.All(texts.Take(3), Sub(t) Assert.Contains("Bestaetigung = Ausgabebestätigung", t))
            Assert.Contains(texts, Function(t) t.Contains("NummerOhneAnzahl=S1 - 1; name=Haupt ; ArtMehrfach=; pnr=0001001; ident=Müller, Hans"))
            Assert.Contains("Bestaetigung = Verlustbestätigung", texts(3))
            Assert.Contains("NameAusgabe = Müller, Hans", texts(3))
            Assert.Contains("AusgegebenVon = admin", texts(3))
            Assert.Contains(ui.Messages, Function(m) m.StartsWith("Die Unteschlüsselnummer (1) ist bereits vergeben."))
            Assert.Equal("Änderungen wurden erfolgreich gespeichert ", ui.Messages.Last)
            Assert.Equal("7", CStr(DbFixture.Value("select schluessel_unternr from t_schlm_zuweisung_personal where id = 2")))
            ' Saving the reminder date creates the reminder entry for assignment 2.
            Assert.Equal(New Date(2027, 6, 1), CDate(DbFixture.Value("select erinnerungsdt from t_fm_termine where zuid = 2")))
            ' nothing ticked on the person tab
            ui.Add(ui.Msg())
            Ui.Find(Of Button)(host.Main, "cmdKeine").PerformClick()
            ' With nothing ticked, the print button shows a message and opens no dialog.
            Ui.Find(Of Button)(host.Main, "cmdBestDrucken").PerformClick()
            Assert.Equal("Wählen Sie eine Person oder eine Firma aus", ui.Messages.Last)
        End Using
        ' The property is removed afterwards, so other tests get the default report.
        PropertyService.Values.Remove("RKVView.Costumer")
    End Sub
End Class
