Imports System.Reflection
Imports DRARALIOSecure
Imports Secure.Interface
Imports GarlaRen

''' <summary>The Schlüssel tab's links and dialogs.</summary>
<Collection("ui")>
Public Class KeyTests
    Implements IDisposable

    ''' <summary>
    ''' Set only by Open, like m_host. Tests register answers on it with Add in the order they
    ''' expect the dialogs and message boxes to appear, then read the texts it recorded through
    ''' Messages.
    ''' </summary>
    Private m_ui As Ui
    Private m_host As Start.HostForm

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from this seed: one person,
    ''' manufacturers 1 and 2, system 1 of manufacturer 1, cylinders Z1 and Z2, and keys S1 and S2.
    ''' </summary>
    Public Sub New()
        DbFixture.Clear()
        DbFixture.Exec("insert into t_fms_person (pnr, ident, dvernr) values ('0001001', 'Müller, Hans', 0)")
        DbFixture.Exec("insert into t_schlm_hersteller (id, name, kategorie) values (1, 'Hersteller AG', 1), (2, 'Andere AG', 1)")
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, obj_id, inaktiv, hersteller_id) values (1, 'Anlage Nord', 'N1', '100001', '0001', false, 1)")
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl) values (1, 'Z1', 'Eingang', 1), (1, 'Z2', 'Keller', 1)")
        ' S1 has 5 copies, 1 lost and 1 defective. S2 has 2 copies and none lost or defective. The
        ' count test relies on S1's numbers, and the found-key test relies on its single lost
        ' copy.
        DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl, schl_verlust, schl_defekt, hersteller_id) values (1, 'S1', 'Haupt', 5, 1, 1, 1), (1, 'S2', 'Neben', 2, 0, 0, 1)")
        ' Linking S1 to Z1 is what first refuses S1's deletion. The cylinder test starts from this
        ' tick, and the copy test copies it.
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, schluessel_nr, zylinder_nr) values (1, 'S1', 'Z1')")
        ' Issuing sub-number 1 of S1 to the person plays several roles. It refuses S1's deletion
        ' after the cylinder link is removed, it is the third copy in the count minimum, it blocks
        ' deleting sub-key 1, and the copy test copies it.
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, schluessel_unternr, personal_id, datum) values (1, 'S1', '1', '0001001', '01-02-2026')")
        DbFixture.Exec("insert into t_schlm_lookup (type, short, long) values ('REG_1_schluesselart', 'GS', 'Generalschlüssel')")
    End Sub

    ''' <summary>The start program with SmMain on system 1; the answers come from m_ui.</summary>
    Private Function Open() As SmMain
        ' The host is opened before m_ui is created. Selecting system 1 and pumping lets the key
        ' grid load before any test reads it.
        m_host = Ui.OpenMain()
        m_ui = New Ui()
        Ui.Find(Of ComboBox)(m_host.Main, "cbSchliessanlage").SelectedValue = 1
        Ui.Pump()
        Return m_host.Main
    End Function

    Private ReadOnly Property Keys As DataGridView
        Get
            ' Looked up on every access, so it always returns the grid found on the host's current
            ' main form.
            Return Ui.Find(Of DataGridView)(m_host.Main, "dgSchluessel")
        End Get
    End Property

    ''' <summary>Clicks the link of a column in the key's row, as the user does.</summary>
    Private Function KeyRow(ByVal keyNr As String) As DataGridViewRow
        ' First throws if no row carries the number, so callers ask only for keys still listed.
        ' The delete test therefore checks Rows.Count instead.
        Return Keys.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells("colKeyNr").Value) = keyNr)
    End Function

    ''' <summary>
    ''' Makes the key's row the only selected row, then raises the grid's protected
    ''' OnCellContentClick with that column and row index. This way the selection and the event
    ''' arguments name the same key.
    ''' </summary>
    Private Sub ClickKey(ByVal keyNr As String, ByVal column As String)
        Dim r = KeyRow(keyNr)
        Keys.ClearSelection()
        r.Selected = True
        Ui.Raise(Keys, "OnCellContentClick", New DataGridViewCellEventArgs(Keys.Columns(column).Index, r.Index))
        ' Drains whatever the handler left queued, so the test's asserts see the state after the
        ' click has finished.
        Ui.Pump()
    End Sub

    ''' <summary>Runs a step once the current handler has returned (so the next message box meets the next handler).</summary>
    Private Sub Post(ByVal [step] As Action)
        ' BeginInvoke queues the step on the host's message loop. The step runs only after the
        ' current callback returns and the loop picks it up, so a button press inside it raises
        ' its message box outside the callback that is answering.
        m_host.BeginInvoke([step])
    End Sub

    ''' <summary>Runs a step once a condition holds (e.g. a nested dialog has closed).</summary>
    Private Shared Sub PostWhen(ByVal cond As Func(Of Boolean), ByVal [step] As Action)
        ' A Windows Forms timer ticks on the UI thread every 50 ms and polls cond on each tick. If
        ' cond never holds, the timer keeps ticking and the step never runs.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               If Not cond() Then Return
                               ' Disposing before the step stops further ticks. Without it, a step
                               ' that shows a modal dialog could be run again by ticks pumped
                               ' inside that dialog's loop.
                               t.Dispose()
                               [step]()
                           End Sub
        t.Start()
    End Sub

    Private Shared Sub Press(ByVal parent As Control, ByVal name As String)
        Ui.Find(Of Button)(parent, name).PerformClick()
    End Sub

    ''' <summary>Answers a message box, then posts the next step.</summary>
    Private Function Answer(ByVal result As DialogResult, Optional ByVal [next] As Action = Nothing) As Func(Of Form, Boolean)
        ' Wraps the plain message-box matcher. When the matcher rejects a form, False passes
        ' through unchanged and no follow-up step is posted.
        Dim m = m_ui.Msg(result)
        Return Function(f)
                   If Not m(f) Then Return False
                   ' Posted rather than run directly, so the step runs after the message box has
                   ' closed and its caller has gone on. A step that presses cmdEnd again then
                   ' raises the next message box, which meets the next registered answer.
                   If [next] IsNot Nothing Then Post([next])
                   Return True
               End Function
    End Function

    Private Shared Function Value(ByVal sql As String, ParamArray values As Object()) As String
        ' Convert.ToString turns Nothing and DBNull into an empty string, so a missing row or null
        ' column compares as "" instead of throwing.
        Return Convert.ToString(DbFixture.Value(sql, values))
    End Function

    Private Shared Sub SetText(ByVal parent As Control, ByVal name As String, ByVal text As String)
        Ui.Find(Of TextBox)(parent, name).Text = text
    End Sub

    <Fact>
    Public Sub Edit_checks_and_saves_a_changed_number_into_assignments_and_history()
        ' S1's name link opens the edit dialog. The dialog callback checks the layout, lowers the
        ' count from 5 to 4 and presses cmdEnd. The first answer then sets 6 and the taken number
        ' S2, the second sets S1N and a new name, and the last Msg() takes the success box.
        Open()
        ' whole starts True and is ANDed for each ancestor. One ancestor whose client area does
        ' not fully contain the combo box makes it False.
        Dim ed As Control = Nothing, whole = True
        m_ui.Add(Ui.Dlg(Of Form)(Sub(f)
                                     ed = f
                                     ' the lowest row, Mehrfach, lies whole inside the dialog and offers the schema's values
                                     Dim mehrfach = Ui.Find(Of ComboBox)(f, "cbKeyMehrfach")
                                     Dim c As Control = mehrfach
                                     While c.Parent IsNot Nothing
                                         c = c.Parent
                                         ' Both rectangles are taken in screen coordinates,
                                         ' because the combo box and each ancestor have their own
                                         ' client origins.
                                         whole = whole AndAlso c.RectangleToScreen(c.ClientRectangle).Contains(mehrfach.RectangleToScreen(mehrfach.ClientRectangle))
                                     End While
                                     ' "Ja" is chosen only if the bound table has such a row.
                                     ' Otherwise the mehrfach value stays unchanged and the
                                     ' saved-row check below fails.
                                     If CType(mehrfach.DataSource, DataTable).Select("short = 'Ja'").Any Then mehrfach.SelectedValue = "Ja"
                                     SetText(f, "tbKeyAnzahl", "4")
                                     Post(Sub() Press(f, "cmdEnd"))
                                 End Sub))
        m_ui.Add(Answer(DialogResult.OK, Sub()
                                             SetText(ed, "tbKeyAnzahl", "6")
                                             SetText(ed, "tbKeyNr", "S2")
                                             Press(ed, "cmdEnd")
                                         End Sub))
        m_ui.Add(Answer(DialogResult.OK, Sub()
                                             SetText(ed, "tbKeyNr", "S1N")
                                             SetText(ed, "tbKeyName", "Haupttür")
                                             Press(ed, "cmdEnd")
                                         End Sub))
        m_ui.Add(m_ui.Msg())
        ClickKey("S1", "colKeyName")
        Assert.True(whole)
        Assert.Equal({"Anzahl der Schlüssel darf sich nicht verringern!", "Schlüsselnummer ist in dieser Schließanlage bereits vorhanden", "Speicherung erfolgreich"}, m_ui.Messages)
        ' Traced: number S1N and name Haupttür come from the third attempt, and count 6 from the
        ' second. The refused 4 and the refused S2 were never saved.
        Assert.Equal("S1N|Haupttür|6|Ja", Value("select schluessel_nr || '|' || schl_name || '|' || schl_anzahl || '|' || mehrfach from t_schlm_schluessel where id = 1"))
        Assert.Equal("S1N", Value("select schluessel_nr from t_schlm_zuweisung_personal"))
        Assert.Equal("S1N", Value("select schluessel_nr from t_schlm_zuweisung_zylinder"))
        ' Ordering by aenderungstyp descending puts the name change before the count change. The
        ' count change reads 5>6 because the refused value 4 left no history row.
        Assert.Equal("Haupt>Haupttür, 5>6", Value("select string_agg(oldvalue || '>' || newvalue, ', ' order by aenderungstyp desc) from t_schlm_historie where schluesselautoid = 1"))
        Assert.Contains(Keys.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("colKeyNr").Value) = "S1N")
    End Sub

    <Fact>
    Public Sub New_key_checks_each_field_then_saves_with_history()
        ' Each cmdEnd press should draw exactly one validation message. Each No answer runs the
        ' next queued step, which fixes the reported field and breaks the next one, then presses
        ' cmdEnd again.
        Dim main = Open()
        Dim ed As Control = Nothing
        ' Traced order: number, name, empty count, no manufacturer (checked before the still-empty
        ' count), then "x" and "0". After those come an apostrophe in the number and in the name,
        ' lower-case s2 clashing with S2, manufacturer 2 differing from the system's manufacturer
        ' 1, and finally valid data with kind GS.
        Dim steps As New Queue(Of Action(Of Control))({
            Sub(f) SetText(f, "tbKeyNr", "S3"),
            Sub(f)
                SetText(f, "tbKeyName", "Garage")
                SetText(f, "tbKeyAnzahl", "")
            End Sub,
            Sub(f) Ui.Find(Of ComboBox)(f, "cbHersteller").SelectedIndex = -1,
            Sub(f)
                Ui.Find(Of ComboBox)(f, "cbHersteller").SelectedValue = 1
                SetText(f, "tbKeyAnzahl", "x")
            End Sub,
            Sub(f) SetText(f, "tbKeyAnzahl", "0"),
            Sub(f)
                SetText(f, "tbKeyAnzahl", "2")
                SetText(f, "tbKeyNr", "S'3")
            End Sub,
            Sub(f)
                SetText(f, "tbKeyNr", "S3")
                SetText(f, "tbKeyName", "Gar'age")
            End Sub,
            Sub(f)
                SetText(f, "tbKeyName", "Garage")
                SetText(f, "tbKeyNr", "s2")
            End Sub,
            Sub(f)
                SetText(f, "tbKeyNr", "S3")
                Ui.Find(Of ComboBox)(f, "cbHersteller").SelectedValue = 2
            End Sub,
            Sub(f)
                Ui.Find(Of ComboBox)(f, "cbHersteller").SelectedValue = 1
                Ui.Find(Of ComboBox)(f, "cbKeyArt").SelectedValue = "GS"
            End Sub})
        Dim nextStep As Action = Sub()
                                     steps.Dequeue()(ed)
                                     Press(ed, "cmdEnd")
                                 End Sub
        m_ui.Add(Ui.Dlg(Of Form)(Sub(f)
                                     ed = f
                                     Assert.Contains("GS - Generalschlüssel", Ui.Find(Of ComboBox)(f, "cbKeyArt").Items.Cast(Of DataRowView).Select(Function(r) CStr(r("short_long"))))
                                     Post(Sub() Press(f, "cmdEnd"))
                                 End Sub))
        ' One No answer is registered per queued step, and each answer dequeues one step. The ten
        ' answers therefore use up the ten steps, and the closing Msg() takes the success box as
        ' the eleventh message.
        For i = 1 To steps.Count
            m_ui.Add(Answer(DialogResult.No, nextStep))
        Next
        m_ui.Add(m_ui.Msg())
        ' The add command sits on the private context menu field _cmnuSMK. ToolStrip.OnItemClicked
        ' is protected, so it is invoked by reflection with the "Hinzufügen" item, as if the user
        ' had chosen it.
        Dim cmnu = CType(GetType(SmMain).GetField("_cmnuSMK", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(main), ContextMenuStrip)
        Dim item = cmnu.Items.Cast(Of ToolStripItem).First(Function(x) x.Text = "Hinzufügen")
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cmnu, {New ToolStripItemClickedEventArgs(item)})
        Ui.Pump()
        Dim count = "Anzahl muss ausgefüllt werden.(numerisch + größer 0)!"
        Assert.Equal({"Bitte geben Sie eine Schlüssel-Nr. an!", "Bitte geben Sie einen Schlüssel-Name ein!", count, "Bitte wählen Sie einen Hersteller aus!", count, count,
                      "Schlüsselnummer darf kein ' beinhalten", "Schlüsselname darf kein ' beinhalten", "Schlüsselnummer ist in dieser Schließanlage bereits vorhanden"},
                     m_ui.Messages.Take(9))
        ' The tenth message comes from the manufacturer-2 step and is checked only by its start.
        Assert.StartsWith("Hersteller des Zylinders ist ein unterschiedlich", m_ui.Messages(9))
        Assert.Equal("Speicherung erfolgreich", m_ui.Messages.Last)
        ' Traced final state: name Garage, kind GS, count 2 (from the sixth step) and manufacturer
        ' 1.
        Assert.Equal("Garage|GS|2|1", Value("select schl_name || '|' || art || '|' || schl_anzahl || '|' || hersteller_id from t_schlm_schluessel where schluessel_nr = 'S3'"))
        ' The history row must carry the new key's own id in schluesselautoid, which the join on
        ' s.id checks.
        Assert.Equal("1", Value("select count(*) from t_schlm_historie h join t_schlm_schluessel s on s.id = h.schluesselautoid where h.schluessel_nr = 'S3' and s.schluessel_nr = 'S3' and aenderungstyp = 'neuer Schlüssel angelegt (S3)'"))
        Assert.Equal("Neu", Value("select aktion2 from t_schlm_historie_erweitert where schluesselnr = 'S3'"))
        Assert.Contains(Keys.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("colKeyNr").Value) = "S3")
    End Sub

    <Fact>
    Public Sub Count_dialog_stops_at_lost_defective_and_issued_copies()
        ' S1's name link opens the edit dialog, which is kept as holder. Its picPlusMinus OnClick
        ' is protected and is invoked by reflection to open FSchluesselPlusMinus, where the
        ' minimum is read, 7 is entered and the change is saved.
        Open()
        Dim holder As Form = Nothing
        Dim minimum As Decimal
        m_ui.Add(Ui.Dlg(Of Form)(Sub(f)
                                     holder = f
                                     Dim pic = Ui.Find(Of PictureBox)(f, "picPlusMinus")
                                     Post(Sub() GetType(PictureBox).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pic, {EventArgs.Empty}))
                                 End Sub))
        m_ui.Add(Ui.Dlg(Of FSchluesselPlusMinus)(Sub(p)
                                                     Dim n = Ui.Find(Of NumericUpDown)(p, "tbAnzahl")
                                                     minimum = n.Minimum
                                                     n.Value = 7
                                                     Post(Sub() Press(p, "cmdSave"))
                                                 End Sub))
        m_ui.Add(Answer(DialogResult.Yes))
        ' After "Anzahl geändert" is answered, holder.Close waits until no FSchluesselPlusMinus is
        ' open. The edit form is closed only once the nested dialog has gone.
        m_ui.Add(Answer(DialogResult.OK, Sub() PostWhen(Function() Not Application.OpenForms.OfType(Of FSchluesselPlusMinus).Any, Sub() holder.Close())))
        ClickKey("S1", "colKeyName")
        ' 3 = S1's 1 lost + 1 defective + 1 copy issued to the person, all from the constructor's
        ' seed.
        Assert.Equal(3D, minimum)
        Assert.Equal({"Wollen Sie die Anzahl der Schlüssel wirklich ändern?", "Anzahl geändert"}, m_ui.Messages)
        Assert.Equal("7", Value("select schl_anzahl from t_schlm_schluessel where schluessel_nr = 'S1'"))
        ' 7 is above the old 5, so the history entry reads as an increase and carries the new
        ' count.
        Assert.Equal("S1", Value("select schluessel_nr from t_schlm_historie where art = 'Anzahl wurde erhöht(7)'"))
    End Sub

    <Fact>
    Public Sub Assignments_show_doors_persons_and_cylinders_and_go_to_the_door()
        ' The door area's attributes give its number T-1 and its inner room. The room's attributes
        ' give R.01 and Büro, which the door grid joins into its room column. Both areas lie on
        ' drawing Plan1.
        DbFixture.Exec("insert into t_items_area (rkv_id, gewerk_id, name, attributes, dwg_pfad) values ('10000100010001T001', 47, 'Tür 1', 'TUERNUMMER:T-1\nZU_RAUM_INNEN:10000100010001R001\n', 'Plan1'), ('10000100010001R001', 49, 'Raum 1', 'RAUMBUCHNUMMER:R.01\nNUTZUNG:Büro\n', 'Plan1')")
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', '10000100010001T001')")
        Open()
        ' Plan1 is opened so that the go-to-door command can select the door object in lbPlan.
        m_host.OpenDrawing("Plan1")
        ' No dialog handler is registered and SMKeyAnzeige is found open after ClickKey returns,
        ' so this link shows its form without blocking.
        ClickKey("S1", "colKeyEdit")
        Dim f = Application.OpenForms.OfType(Of SMKeyAnzeige).Single
        Dim doors = Ui.Find(Of DataGridView)(f, "dgKeyTuer")
        Assert.Equal("T-1|Raumbuchnr. : R.01 (Büro)", CStr(doors.Rows(0).Cells("colTuerID").Value) & "|" & CStr(doors.Rows(0).Cells("colRaumI").Value))
        Dim pers = Ui.Find(Of DataGridView)(f, "dgPersKey").Rows(0)
        Assert.Equal("Müller, Hans|1", CStr(pers.Cells("colIdent").Value) & "|" & CStr(pers.Cells("colSchAnzahl").Value))
        Assert.Equal("Z1", CStr(Ui.Find(Of DataGridView)(f, "dgZylKey").Rows(0).Cells("colZylNr").Value))
        doors.Rows(0).Selected = True
        ' The menu item is a non-public property of the form, and its protected OnClick is invoked
        ' by reflection while the first door row is selected.
        GetType(ToolStripItem).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.GetType.GetProperty("GeheZuTuerFensterToolStripMenuItem", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), {EventArgs.Empty})
        Ui.Pump()
        Assert.Equal("10000100010001T001", CType(m_host.lbPlan.SelectedItem, TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.TORTERIOGBase).RKVId)
        f.Close()
        Assert.Empty(m_ui.Messages)
    End Sub

    <Fact>
    Public Sub Found_key_lowers_the_loss_count_writes_history_and_shows_the_slip()
        ' The logo file LogoSMKopf.png is placed in the reports path's Logos folder before the
        ' slip is shown. Copy overwrites it, so reruns do not fail on an existing file.
        Dim logos = IO.Path.Combine(TORTERIO.PlugInLib.PlugInManager.ReportsPath, "Logos")
        IO.Directory.CreateDirectory(logos)
        IO.File.Copy(IO.Path.Combine(DbFixture.Repo, "src", "Resources", "Blank.png"), IO.Path.Combine(logos, "LogoSMKopf.png"), True)
        Open()
        Dim slip As String = Nothing
        ' The first loss-link click is answered No: the question appears, but the lost count stays
        ' 1.
        m_ui.Add(Answer(DialogResult.No))
        ClickKey("S1", "colKeyVerlust")
        Assert.Equal("1", Value("select schl_verlust from t_schlm_schluessel where schluessel_nr = 'S1'"))
        ' Answering Yes lowers the lost count from 1 to 0, writes both history rows and shows
        ' ReportKeyGefunden. The text of its viewer's first child is captured, then the report is
        ' closed.
        m_ui.Add(Answer(DialogResult.Yes))
        m_ui.Add(Ui.Dlg(Of ReportKeyGefunden)(Sub(r)
                                                  slip = r.Controls.Find("ReportViewer1", True).Single.Controls(0).Text
                                                  Post(Sub() r.Close())
                                              End Sub))
        ClickKey("S1", "colKeyVerlust")
        Assert.Equal({"Wurde der Schlüssel wirklich gefunden?", "Wurde der Schlüssel wirklich gefunden?"}, m_ui.Messages)
        Assert.Contains("Bericht: GarlaRen.ReportKeyGefunden.rdlc", slip)
        Assert.Contains("schluessel_nr = S1", slip)
        Assert.Contains("schliessanlage = Anlage Nord", slip)
        Assert.Equal("0", Value("select schl_verlust from t_schlm_schluessel where schluessel_nr = 'S1'"))
        Assert.Equal("Schlüssel wiedergefunden", Value("select aenderungstyp from t_schlm_historie where schluessel_nr = 'S1'"))
        Assert.Equal("Wiedergefunden", Value("select aktion2 from t_schlm_historie_erweitert where schluesselnr = 'S1'"))
        Assert.Equal(0, CInt(KeyRow("S1").Cells("colKeyVerlust").Value))
        ' With 0 lost copies a further click asks nothing, so the message count stays at 2.
        ClickKey("S1", "colKeyVerlust")
        Assert.Equal(2, m_ui.Messages.Count)
    End Sub

    <Fact>
    Public Sub Delete_is_refused_while_linked_and_asks_otherwise()
        ' S1 is refused first for its cylinder link. After the cylinder rows are deleted straight
        ' in the database, it is refused again for its person link. S2 has no links and is asked
        ' about twice: No keeps it and Yes deletes it.
        Open()
        ClickKey("S1", "colKeyDel")
        DbFixture.Exec("delete from t_schlm_zuweisung_zylinder")
        ClickKey("S1", "colKeyDel")
        m_ui.Add(Answer(DialogResult.No))
        ClickKey("S2", "colKeyDel")
        m_ui.Add(Answer(DialogResult.Yes))
        ClickKey("S2", "colKeyDel")
        Assert.Equal({"Der Schlüssel ist noch einem Zylinder zugewiesen!", "Der Schlüssel ist noch einer Person zugeordnet!", "Wollen Sie den Schlüssel wirklich löschen?", "Wollen Sie den Schlüssel wirklich löschen?"}, m_ui.Messages)
        ' Only S1 remains. The deletion's history row stores the deleted number S2 as newvalue.
        Assert.Equal("S1", Value("select string_agg(schluessel_nr, ',') from t_schlm_schluessel"))
        Assert.Equal("S2", Value("select newvalue from t_schlm_historie where aenderungstyp = 'Schlüssel gelöscht'"))
        Assert.Equal(1, Keys.Rows.Count)
    End Sub

    <Fact>
    Public Sub Cylinder_ticks_insert_and_remove_assignments()
        Open()
        Dim ticked As String = Nothing
        ' Nodes are keyed by cylinder number, so Nodes("Z1") works, while their text shows number
        ' and name. Z1 starts ticked from the seed assignment. Z1 is then unticked and Z2 ticked
        ' before cmdEnd.
        m_ui.Add(Ui.Dlg(Of Form)(Sub(f)
                                     Dim tv = Ui.Find(Of TreeView)(f, "TVZylList")
                                     ticked = String.Join(",", tv.Nodes.Cast(Of TreeNode).Where(Function(n) n.Checked).Select(Function(n) n.Text))
                                     tv.Nodes("Z1").Checked = False
                                     tv.Nodes("Z2").Checked = True
                                     Post(Sub() Press(f, "cmdEnd"))
                                 End Sub))
        ClickKey("S1", "colZuwKeyZyl")
        Assert.Equal("Z1 - Eingang", ticked)
        ' The assignment is replaced rather than added to: the Z1 row is removed and a Z2 row
        ' inserted. Each change writes its own extended history row.
        Assert.Equal("Z2", Value("select string_agg(zylinder_nr, ',') from t_schlm_zuweisung_zylinder where schluessel_nr = 'S1'"))
        Assert.Equal("Z1 ZylSchlZuw Entfernt,Z2 Zuweisung", Value("select string_agg(zylindernr || ' ' || aktion2, ',' order by zylindernr) from t_schlm_historie_erweitert where aktion = 'Zylinder/Schlüssel'"))
        Assert.Empty(m_ui.Messages)
    End Sub

    <Fact>
    Public Sub Copy_needs_both_fields_refuses_a_duplicate_and_copies_the_assignments()
        ' The copy dialog is prefilled with S1. A new number alone draws "both fields"; adding the
        ' name Kopie draws the S2 duplicate message. S9 with both copy boxes ticked succeeds, and
        ' the final OK closes the dialog.
        Open()
        Dim dlg As Form = Nothing
        m_ui.Add(Ui.Dlg(Of FKeyCopy)(Sub(f)
                                         dlg = f
                                         Assert.Equal("S1", Ui.Find(Of TextBox)(f, "tbKeyAlt").Text)
                                         SetText(f, "tbKeyNrNeu", "S2")
                                         Post(Sub() Press(f, "cmdSave"))
                                     End Sub))
        m_ui.Add(Answer(DialogResult.OK, Sub()
                                             SetText(dlg, "tbKeynameNeu", "Kopie")
                                             Press(dlg, "cmdSave")
                                         End Sub))
        m_ui.Add(Answer(DialogResult.OK, Sub()
                                             SetText(dlg, "tbKeyNrNeu", "S9")
                                             Ui.Find(Of CheckBox)(dlg, "chkZylCopy").Checked = True
                                             Ui.Find(Of CheckBox)(dlg, "chkPersCopy").Checked = True
                                             Press(dlg, "cmdSave")
                                         End Sub))
        m_ui.Add(Answer(DialogResult.OK, Sub() dlg.Close()))
        ClickKey("S1", "colCopyKey")
        Assert.Equal("Beide Felder müssen ausgefüllt werden.", m_ui.Messages(0))
        Assert.StartsWith("Die Schlüsselnummer(S2) gibt es bereits.", m_ui.Messages(1))
        Assert.Equal("Kopieren erfolgreich", m_ui.Messages(2))
        ' The copy starts with count 1, not S1's 5.
        Assert.Equal("Kopie|1", Value("select schl_name || '|' || schl_anzahl from t_schlm_schluessel where schluessel_nr = 'S9'"))
        Assert.Equal("Z1", Value("select zylinder_nr from t_schlm_zuweisung_zylinder where schluessel_nr = 'S9'"))
        Assert.Equal("0001001|1", Value("select personal_id || '|' || schluessel_unternr from t_schlm_zuweisung_personal where schluessel_nr = 'S9'"))
        ' Three history rows name S9, and the next query counts those whose schluesselautoid
        ' matches the new key, which is two of them.
        Assert.Equal("3", Value("select count(*) from t_schlm_historie where schluessel_nr = 'S9'"))
        ' the copy's history rows name the new key's id
        Assert.Equal("2", Value("select count(*) from t_schlm_historie h join t_schlm_schluessel s on s.id = h.schluesselautoid where h.schluessel_nr = 'S9' and s.schluessel_nr = 'S9'"))
        Assert.Contains(Keys.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("colKeyNr").Value) = "S9")
    End Sub

    <Fact>
    Public Sub Documents_link_opens_the_key_documents_and_counts_them()
        Open()
        ' The FDoc handler posts a press of cmdHinzufuegen followed by closing the form. The file
        ' picker this opens is answered by Ui.Pick with the registered path.
        m_ui.Add(Ui.Dlg(Of TORTERIO.BLL.DRARALIO.FDoc)(Sub(d) Post(Sub()
                                                                       d.cmdHinzufuegen.PerformClick()
                                                                       d.Close()
                                                                   End Sub)))
        m_ui.Add(Ui.Pick("/tmp/Schliessplan.pdf"))
        ClickKey("S1", "colDokumenteKey")
        ' Only the file name is stored, without the /tmp directory from the picked path.
        Assert.Equal("Schliessplan.pdf", Value("select filename from t_doc_ext where categoryid = 1775 and wid = 20 and rkv_id = '100001-1'"))
        ' After one document is added, the link cell text shows the count of documents.
        Assert.Equal("Dokumente (1)", KeyRow("S1").Cells("colDokumenteKey").Value)
        Assert.Empty(m_ui.Messages)
    End Sub

    <Fact>
    Public Sub Sub_keys_add_range_and_text_refuse_duplicates_and_issued_and_save_edits()
        ' a sub-key of the same key number in another system does not move the next number
        DbFixture.Exec("insert into t_schlm_schluessel_unterschluessel (anlagen_id, schluessel_nr, uschluessel_nr) values (2, 'S1', '7')")
        ' The first opening only reads the suggested next number. It is 1 because S1 in system 1
        ' has no sub-keys, and the row in system 2 is ignored.
        Open()
        Dim firstNext As Decimal = 0
        m_ui.Add(Ui.Dlg(Of FUnterschluesselEdit)(Sub(f)
                                                     firstNext = Ui.Find(Of NumericUpDown)(f, "NumericUpDownNext").Value
                                                     Post(Sub() f.Close())
                                                 End Sub))
        ClickKey("S1", "colUnterschluessel")
        Assert.Equal(1D, firstNext)
        Dim dlg As Form = Nothing
        Dim grid As DataGridView = Nothing
        Dim rowOf = Function(nr As String) grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colUnterSchluesselNR").Value) = nr).Index
        Dim clickDelete = Sub(nr As String)
                              Dim i = rowOf(nr)
                              Ui.Raise(grid, "OnCellContentClick", New DataGridViewCellEventArgs(grid.Columns("colDelete").Index, i))
                          End Sub
        Dim listed = Function() String.Join(",", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colUnterSchluesselNR").Value)))
        Dim seen As New List(Of String)
        ' Count mode adds 3 sub-keys starting at the suggested 1, giving 1,2,3. The next number is
        ' then set to 3 with count 1, so adding collides with 3 and draws the first duplicate
        ' message.
        m_ui.Add(Ui.Dlg(Of FUnterschluesselEdit)(Sub(f)
                                                     dlg = f
                                                     grid = Ui.Find(Of DataGridView)(f, "dgUnterschluessel")
                                                     Ui.Find(Of RadioButton)(f, "radAnzahl").Checked = True
                                                     Ui.Find(Of NumericUpDown)(f, "NUpd").Value = 3
                                                     Post(Sub()
                                                              Press(f, "cmdAdd")
                                                              seen.Add(listed())
                                                              Ui.Find(Of NumericUpDown)(f, "NumericUpDownNext").Value = 3
                                                              Ui.Find(Of NumericUpDown)(f, "NUpd").Value = 1
                                                              Press(f, "cmdAdd")
                                                          End Sub)
                                                 End Sub))
        ' Text mode adds A, and the second press of cmdAdd collides with it.
        m_ui.Add(Answer(DialogResult.OK, Sub()
                                             Ui.Find(Of RadioButton)(dlg, "radText").Checked = True
                                             SetText(dlg, "tbUSchluessel", "A")
                                             Press(dlg, "cmdAdd")
                                             Press(dlg, "cmdAdd")
                                         End Sub))
        m_ui.Add(Answer(DialogResult.OK, Sub()
                                             seen.Add(listed())
                                             ' Sub-key 1 is issued to the person in the seed, so
                                             ' after the Yes its deletion is refused. Sub-key 2 is
                                             ' then deleted after a second Yes.
                                             clickDelete("1")
                                         End Sub))
        m_ui.Add(Answer(DialogResult.Yes))
        m_ui.Add(Answer(DialogResult.OK, Sub() clickDelete("2")))
        m_ui.Add(Answer(DialogResult.Yes, Sub()
                                              grid.Rows(rowOf("A")).Cells("colUnterSchluesselNR").Value = "B"
                                              ' Moving the current cell to another row ends the
                                              ' edit, so B is committed to the grid before cmdSave
                                              ' reads it.
                                              grid.CurrentCell = grid.Rows(0).Cells("colUnterSchluesselNR")
                                              seen.Add(Ui.Find(Of Button)(dlg, "cmdSave").Enabled.ToString)
                                              Press(dlg, "cmdSave")
                                          End Sub))
        ' The dialog is closed only once no message box is open, so the success box has gone
        ' first.
        m_ui.Add(Answer(DialogResult.OK, Sub() PostWhen(Function() Not Application.OpenForms.Cast(Of Form).Any(AddressOf Ui.IsMessageBox), Sub() dlg.Close())))
        ClickKey("S1", "colUnterschluessel")
        Assert.Equal({"1,2,3", "1,2,3,A", "True"}, seen)
        Assert.Equal("1,3,B", listed())
        ' vbCr is stripped so the messages' line breaks compare as a bare vbLf.
        Assert.Equal({"Unterschluessel ist bereits vorhanden." & vbLf & "Unterschlüsselnr.=3", "Unterschluessel ist bereits vorhanden." & vbLf & "Unterschlüsselnr.=A",
                      "Wollen Sie den Unterschlüssel wirklich löschen?", "Das Löschen ist nicht möglich, da der Unterschlüssel noch ausgegeben ist.",
                      "Wollen Sie den Unterschlüssel wirklich löschen?", "Speichern erfolgreich"}, m_ui.Messages.Select(Function(m) m.Replace(vbCr, "")))
        ' Saved state for system 1 and S1: 2 deleted, A renamed to B, and the refused 1 kept.
        Assert.Equal("1,3,B", Value("select string_agg(uschluessel_nr, ',' order by uschluessel_nr) from t_schlm_schluessel_unterschluessel where anlagen_id = 1 and schluessel_nr = 'S1'"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Resets the default security policy for later tests. The ?. guards cover fields that only
        ' Open sets.
        DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(100, True, True)
        m_ui?.Dispose()
        m_host?.Dispose()
    End Sub
End Class
