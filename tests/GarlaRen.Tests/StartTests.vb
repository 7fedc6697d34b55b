Imports DRARALIOSecure
Imports Secure.Interface
Imports GarlaRen

''' <summary>SmMain opens on the start program's host with its lists, follows the
''' system combo and the inactive-systems box, reloads, shows assignments, searches a column; rights by level.</summary>
<Collection("ui")>
Public Class StartTests
    Implements IDisposable

    Public Sub New()
        DbFixture.Clear()
        DbFixture.Exec("insert into t_fms_person (pnr, ident, dvernr) values ('0001001', 'Müller, Hans', 0), ('0001002', 'Schmidt, Eva', 0)")
        DbFixture.Exec("insert into t_firmenverwaltung (firma) values ('Schließtechnik GmbH')")
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, obj_id, inaktiv) values (1, 'Anlage Nord', 'N1', '100001', '0001', false), (2, 'Anlage Süd', 'S1', '100001', '0001', false), (3, 'Anlage Alt', 'A1', '100001', '0001', true)")
        DbFixture.Exec("insert into t_schlm_hersteller (id, name, kategorie) values (1, 'Hersteller AG', 1), (2, 'Lieferant KG', 2)")
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl) values (1, 'Z1', 'Eingang', 1), (1, 'Z2', 'Keller', 2), (2, 'Z9', 'Tor', 1)")
        DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl, schl_verlust, schl_defekt) values (1, 'S1', 'Haupt', 5, 1, 0), (2, 'S7', 'Tor', 2, 0, 0)")
        DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl, ausdat) values (1, 'S0', 'Ausgemustert', 1, now())")
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) values (1, 'S1', '0001001', '01-02-2026'), (2, 'S7', '0001002', '01-02-2026')")
    End Sub

    Private Shared Function Cells(ByVal dg As DataGridView, ByVal column As String) As List(Of String)
        Return dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.DataBoundItem(column))).ToList
    End Function

    <Fact>
    Public Sub Lists_show_the_selected_system_and_follow_the_combo()
        ' Resources in one Using are disposed in reverse order, so the host closes first while the
        ' Ui timer is still running to answer any message box raised on closing.
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim main = host.Main
            Dim cb = Ui.Find(Of ComboBox)(main, "cbSchliessanlage")
            ' Setting SelectedValue to system id 1 raises the combo's selection change, and the
            ' pump lets the three grids reload before they are read.
            cb.SelectedValue = 1
            Ui.Pump()
            ' The assertion compares sequences in order, so the cylinder numbers are sorted first
            ' rather than relying on the grid's row order.
            Assert.Equal({"Z1", "Z2"}, Cells(Ui.Find(Of DataGridView)(main, "dgZylinder"), "zylinder_nr").OrderBy(Function(x) x))
            Assert.Equal({"S1"}, Cells(Ui.Find(Of DataGridView)(main, "dgSchluessel"), "schluessel_nr"))
            Assert.Equal({"Müller, Hans"}, Cells(Ui.Find(Of DataGridView)(main, "dgPersonal"), "ident"))
            ' The counter label follows the cylinder rows of system 1: Z1 and Z2 give "Anzahl: 2".
            Assert.Equal("Anzahl: 2", Ui.Find(Of Label)(main, "lbFilterZylinder").Text)
            ' The combo's table has two rows because system 3 is seeded as inactive and is left
            ' out while the box is unchecked.
            Assert.Equal(2, CType(cb.DataSource, DataTable).Rows.Count)

            ' Switching to system 2 replaces all three lists: Z9, S7 and the person holding S7.
            cb.SelectedValue = 2
            Ui.Pump()
            Assert.Equal({"Z9"}, Cells(Ui.Find(Of DataGridView)(main, "dgZylinder"), "zylinder_nr"))
            Assert.Equal({"S7"}, Cells(Ui.Find(Of DataGridView)(main, "dgSchluessel"), "schluessel_nr"))
            Assert.Equal({"Schmidt, Eva"}, Cells(Ui.Find(Of DataGridView)(main, "dgPersonal"), "ident"))

            ' Ticking the box reloads the combo source with the inactive system, so 2 rows become
            ' 3.
            Ui.Find(Of CheckBox)(main, "chkShowinaktive").Checked = True
            Ui.Pump()
            Assert.Equal(3, CType(cb.DataSource, DataTable).Rows.Count)
            ' Ui's timer records every message box it sees, so an empty list shows that no box
            ' appeared during the whole run.
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Reload_button_shows_what_was_entered_elsewhere()
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim main = host.Main
            Ui.Find(Of ComboBox)(main, "cbSchliessanlage").SelectedValue = 1
            Ui.Pump()
            ' These rows go straight into the database after the form has loaded, so the grids can
            ' show them only after a reload.
            DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl) values (1, 'Z3', 'Tor', 1)")
            DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl) values (1, 'S2', 'Neben', 1)")
            DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) values (1, 'S2', '0001002', '01-02-2026')")
            ' the button is in reach of the mouse, not covered by the toolbar beside it
            Dim reload = Ui.Find(Of Button)(main, "cmdReload")
            ' GetChildAtPoint returns the topmost child at the button's centre, found by
            ' integer-halving its width and height; any other control there would fail
            ' Assert.Same.
            Assert.Same(reload, main.GetChildAtPoint(New Drawing.Point(reload.Left + reload.Width \ 2, reload.Top + reload.Height \ 2)))
            reload.PerformClick()
            Ui.Pump()
            ' After the reload, system 1 also has Z3 and S2, and because S2 was assigned to person
            ' 0001002 both persons are listed.
            Assert.Equal({"Z1", "Z2", "Z3"}, Cells(Ui.Find(Of DataGridView)(main, "dgZylinder"), "zylinder_nr").OrderBy(Function(x) x))
            Assert.Equal({"S1", "S2"}, Cells(Ui.Find(Of DataGridView)(main, "dgSchluessel"), "schluessel_nr").OrderBy(Function(x) x))
            Assert.Equal({"Müller, Hans", "Schmidt, Eva"}, Cells(Ui.Find(Of DataGridView)(main, "dgPersonal"), "ident").OrderBy(Function(x) x))
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Show_assignments_adds_the_keys_doors_and_persons_columns()
        ' Links key S1 to cylinder Z1, so Z1's key column reads "S1," and S1's cylinder column
        ' reads "Z1".
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, schluessel_nr, zylinder_nr) values (1, 'S1', 'Z1')")
        ' Door area (gewerk 47) whose attributes carry TUERNUMMER:0.01; the cylinder grid shows
        ' that number, not the rkv id.
        DbFixture.Exec("insert into t_items_area (rkv_id, gewerk_id, name, attributes, dwg_pfad) values ('1000010001EG00T001', 47, 'Tür 1', 'TUERNUMMER:0.01\n', 'plaene/eg.xml')")
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', '1000010001EG00T001')")
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim main = host.Main
            Ui.Find(Of ComboBox)(main, "cbSchliessanlage").SelectedValue = 1
            Ui.Pump()
            Dim zyl = Ui.Find(Of DataGridView)(main, "dgZylinder"), key = Ui.Find(Of DataGridView)(main, "dgSchluessel")
            ' Six extra columns across the two grids; all must stay hidden until the assignments
            ' box is ticked.
            Dim extra = {zyl.Columns("colZugewiesenSchluessel"), zyl.Columns("colZugewieseneTuerZ"), zyl.Columns("zugPerse"), zyl.Columns("colVergeben"), key.Columns("colZugewiesenZylinder"), key.Columns("colZugewiesenePersonen")}
            Assert.All(extra, Sub(c) Assert.False(c.Visible))
            Ui.Find(Of CheckBox)(main, "chkShowAssigns").Checked = True
            Ui.Pump()
            Assert.All(extra, Sub(c) Assert.True(c.Visible))
            Dim z1 = zyl.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.DataBoundItem("zylinder_nr")) = "Z1")
            ' Only whitespace is trimmed here, so the trailing comma the grid writes after each
            ' key stays in the expected "S1,".
            Assert.Equal({"S1,", "0.01", "Müller, Hans", "1"}, {"colZugewiesenSchluessel", "colZugewieseneTuerZ", "zugPerse", "colVergeben"}.Select(Function(c) Convert.ToString(z1.Cells(c).Value).Trim))
            ' Row 0 of the key grid is S1, the only active key of system 1 once S0 with its ausdat
            ' is left out; the separators the list columns append are trimmed off.
            Assert.Equal({"Z1", "Müller, Hans"}, {"colZugewiesenZylinder", "colZugewiesenePersonen"}.Select(Function(c) Convert.ToString(key.Rows(0).Cells(c).Value).Trim(" "c, ","c, ";"c)))
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Context_search_looks_in_the_right_clicked_column()
        Using ui As New Ui(), host = Ui.OpenMain()
            ' Set by a handler that takes any form that is not a message box, so it becomes True
            ' only if the right click opened the editor.
            Dim editorOpened = False
            ' Dlg(Of Form) matches the next non-message-box form and closes it at once, so an
            ' unwanted editor cannot block the test.
            ui.Add(Ui.Dlg(Of Form)(Sub(f)
                                       editorOpened = True
                                       f.Close()
                                   End Sub))
            Ui.Find(Of ComboBox)(host.Main, "cbSchliessanlage").SelectedValue = 1
            Ui.Pump()
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgZylinder")
            Dim row = Function(nr As String) dg.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.DataBoundItem("zylinder_nr")) = nr)
            ' a right click on the name's link text opens the menu, not the editor
            Ui.GridClick(dg, "colZylName", row("Z1").Index, MouseButtons.Right)
            Assert.False(editorOpened)
            ' The menu's search box is not public on SmMain, so it is read through reflection as
            ' an instance property.
            Dim box = CType(GetType(SmMain).GetProperty("ToolStripTextBoxZyl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(host.Main), ToolStripTextBox)
            ' "kel*" matches the start of "Keller", Z2's name, in the column that was
            ' right-clicked.
            box.Text = "kel*"
            ' Character 13 is Enter, delivered through OnKeyPress as a typed key would be, which
            ' starts the search.
            Ui.Raise(box, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.True(row("Z2").Selected)
            Assert.Empty(ui.Messages)
            ' no match: the user is told
            Ui.GridClick(dg, "colZylName", row("Z1").Index, MouseButtons.Right)
            ' "z*" matches none of the names "Eingang" and "Keller", even though every cylinder
            ' number starts with Z, which shows that only the name column is searched.
            box.Text = "z*"
            Ui.Raise(box, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            ' The pump gives Ui's timer the ticks it needs to find the message box, record its
            ' text and close it.
            Ui.Pump()
            Assert.Equal({"Kein Ergebnis gefunden."}, ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Level_above_100_hides_the_administration()
        ' The first argument is the user's level; 300 is above 100, and Dispose puts back 100 so
        ' later tests see the usual rights.
        DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(300, True, True)
        Using ui As New Ui(), host = Ui.OpenMain()
            ' At this level the inactive-systems box and the search button are hidden, while the
            ' output button stays visible.
            Assert.False(Ui.Find(Of CheckBox)(host.Main, "chkShowinaktive").Visible)
            Assert.False(Ui.Find(Of Button)(host.Main, "bSchlSuche").Visible)
            Assert.True(Ui.Find(Of Button)(host.Main, "cmdAusgabe").Visible)
        End Using
    End Sub

    ''' <summary>
    ''' xUnit calls Dispose after each test, even a failing one, so the shared default policy never
    ''' carries level 300 into another test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(100, True, True)
    End Sub
End Class
