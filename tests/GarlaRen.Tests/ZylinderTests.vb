Imports System.Reflection
Imports GarlaRen

''' <summary>Cylinders and doors, driven from the start program.</summary>
<Collection("ui")>
Public Class ZylinderTests
    ''' <summary>
    ''' Every seeded area and point carries this drawing path, so loading it in the host's drawing
    ''' combo puts all of them in the plan list.
    ''' </summary>
    Private Const Plan As String = "plaene/eg.xml"
    Private Const T1 As String = "1000010001EG00T001", T2 As String = "1000010001EG00T002", F1 As String = "1000010001EG00F001", M1 As String = "1000010001EG00M001"

    ''' <summary>
    ''' xUnit builds a new instance per test, so every test starts from this seed: one system of
    ''' maker 1 with Z1 (count 2) and Z2 (count 1), keys S1 and S2, S1 on Z1, and one person holding
    ''' S1.
    ''' </summary>
    Public Sub New()
        DbFixture.Clear()
        DbFixture.Exec("insert into t_schlm_hersteller (id, name, kategorie) values (1, 'Hersteller AG', 1), (2, 'Zweit AG', 1)")
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, obj_id, hersteller_id, inaktiv) values (1, 'Anlage Nord', 'N1', '100001', '0001', 1, false)")
        ' The counts are the limits the plan tests work against: Z1 takes at most two doors until
        ' a test raises it.
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl, hersteller_id) values (1, 'Z1', 'Eingang', 2, 1), (1, 'Z2', 'Keller', 1, 1)")
        DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl, schl_verlust, schl_defekt) values (1, 'S1', 'Haupt', 3, 0, 0), (1, 'S2', 'Neben', 1, 0, 0)")
        ' This link is why deleting Z1 is refused, and it is the link the copy test expects to be
        ' duplicated onto Z1a.
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, schluessel_nr, zylinder_nr) values (1, 'S1', 'Z1')")
        DbFixture.Exec("insert into t_fms_person (pnr, ident, dvernr) values ('0001001', 'Müller, Hans', 0)")
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) values (1, 'S1', '0001001', '01-02-2026')")
        DbFixture.Exec("insert into fmsproject (rkv_key, name) values ('1000010001EG00', 'Erdgeschoss')")
        ' Rooms R001 and R002 carry TUERSNR E.001 and E.002; T1 lies between them (inner R001,
        ' outer R002), T2 has only inner R002, and F1 has only inner R001, which gives the numbers
        ' the panel and the door list show.
        DbFixture.Exec("insert into t_items_area (rkv_id, gewerk_id, name, attributes, dwg_pfad) values " &
            "('1000010001EG00R001', 49, 'Raum Büro', 'RAUMBUCHNUMMER:0.01\nTUERSNR:E.001\n', @p0), ('1000010001EG00R002', 49, 'Raum Flur', 'RAUMBUCHNUMMER:0.02\nTUERSNR:E.002\n', @p0), " &
            "(@p1, 47, 'Tür 1', 'TUERNUMMER:0.01\nZU_RAUM_INNEN:1000010001EG00R001\nZU_RAUM_AUSSEN:1000010001EG00R002\n', @p0), (@p2, 47, 'Tür 2', 'TUERNUMMER:0.02\nZU_RAUM_INNEN:1000010001EG00R002\n', @p0), " &
            "(@p3, 46, 'Fenster 1', 'ZU_RAUM_INNEN:1000010001EG00R001\n', @p0)", Plan, T1, T2, F1)
        ' The furniture sits in a separate point table and names its room through ZU_RAUM_ID, so
        ' no room door number is resolved for it.
        DbFixture.Exec("insert into rkv.t_items_point (rkv_id, gewerk_id, name, attributes, dwg_pfad) values (@p0, 63, 'Schrank 1', 'ZU_RAUM_ID:1000010001EG00R001\n', @p1)", M1, Plan)
    End Sub

    ' ---- helpers ----

    Private Shared Function Member(Of T)(ByVal o As Object, ByVal name As String) As T
        ' IgnoreCase and both visibilities allow designer controls to be reached by name; the
        ' property is tried first, then the field, and a name matching neither ends in an
        ' exception.
        Const F = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase
        Dim p = o.GetType.GetProperty(name, F)
        Return CType(If(p IsNot Nothing, p.GetValue(o), o.GetType.GetField(name, F).GetValue(o)), T)
    End Function

    Private Shared Function Zyl(ByVal host As Start.HostForm) As DataGridView
        Return Ui.Find(Of DataGridView)(host.Main, "dgZylinder")
    End Function

    ''' <summary>Clicks a cell of the cylinder grid in the row of the cylinder number (row selected first).</summary>
    Private Shared Sub ClickZyl(ByVal host As Start.HostForm, ByVal nr As String, ByVal col As String)
        ' Clears the selection first so that only the target row is selected when the handler
        ' reads the selection.
        Dim dg = Zyl(host)
        Dim row = dg.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.DataBoundItem("zylinder_nr")) = nr)
        dg.ClearSelection()
        row.Selected = True
        ' Raising OnCellContentClick directly skips mouse hit-testing, so the column need not be
        ' on screen.
        Ui.Raise(dg, "OnCellContentClick", New DataGridViewCellEventArgs(dg.Columns(col).Index, row.Index))
        Ui.Pump()
    End Sub

    ''' <summary>
    ''' Shows the cylinder tab before the drawing is loaded, then selects the given plan items;
    ''' called with no ids, it leaves nothing selected.
    ''' </summary>
    Private Shared Function OpenWithPlan(ByVal ParamArray selected As String()) As Start.HostForm
        Dim host = Ui.OpenMain()
        Dim tp = Ui.Find(Of TabPage)(host.Main, "TabPageZylinder")
        CType(tp.Parent, TabControl).SelectedTab = tp
        host.cbZeichnung.SelectedItem = Plan
        Ui.Pump()
        SelectInPlan(host, selected)
        Return host
    End Function

    ''' <summary>
    ''' Clears the list and selects each item whose RKVId is among ids; ids that are not in the plan
    ''' are ignored, and each SetSelected raises its own selection change.
    ''' </summary>
    Private Shared Sub SelectInPlan(ByVal host As Start.HostForm, ByVal ParamArray ids As String())
        host.lbPlan.ClearSelected()
        For i = 0 To host.lbPlan.Items.Count - 1
            If ids.Contains(CType(host.lbPlan.Items(i), TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.TORTERIOGBase).RKVId) Then host.lbPlan.SetSelected(i, True)
        Next
        Ui.Pump()
    End Sub

    Private Shared Function Selected(ByVal host As Start.HostForm) As String()
        ' Returns the RKVIds of the plan items selected at this moment, in list order.
        Return host.lbPlan.SelectedItems.Cast(Of TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.TORTERIOGBase).Select(Function(g) g.RKVId).ToArray
    End Function

    ''' <summary>Runs act with no drawing open while the host opens none; True when the wait had to be ended from
    ''' outside, by opening the drawing after a minute.</summary>
    Private Shared Function HangsWithoutDrawing(ByVal host As Start.HostForm, ByVal act As Action) As Boolean
        ' If act is still waiting after 60 seconds, the watchdog opens the drawing itself, which
        ' ends the wait and marks the run as hung.
        Dim hung = False
        Dim watchdog As New System.Windows.Forms.Timer With {.Interval = 60000}
        AddHandler watchdog.Tick, Sub()
                                      watchdog.Stop()
                                      hung = True
                                      host.OpenDrawing(Plan)
                                  End Sub
        ' A fresh empty document means no drawing is open, and removing the host's handler means a
        ' drawing request goes unanswered.
        TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc = New TORTERIO.XMLStructure.XMLDocument.XMLDoc
        RemoveHandler TORTERIO.PlugInLib.PlugInManager.DrawingRequested, AddressOf host.OpenDrawing
        Try
            watchdog.Start()
            act()
        Finally
            watchdog.Dispose()
            AddHandler TORTERIO.PlugInLib.PlugInManager.DrawingRequested, AddressOf host.OpenDrawing
        End Try
        Return hung
    End Function

    ''' <summary>
    ''' Ordered by tuer_id, so the ids come back sorted, for example F1, M1, T1 because F001 &lt;
    ''' M001 &lt; T001 at the differing position.
    ''' </summary>
    Private Shared Function Doors(ByVal zylNr As String) As String()
        Return DbFixture.Ds.RunQuery("select tuer_id from t_schlm_zuweisung_tuer_sonst where zylinder_nr = @p order by tuer_id", DbFixture.Ds.GetNewParameter("@p", zylNr)).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray
    End Function

    Private Shared Function Count(ByVal sql As String, ParamArray values As Object()) As Integer
        ' The caller supplies the table and where clause after "select count(*) from ", and the
        ' values are passed on to DbFixture.Value.
        Return CInt(DbFixture.Value("select count(*) from " & sql, values))
    End Function

    ''' <summary>Handles the next dialog of type T: the action runs from the dialog's own message loop, so the
    ''' message boxes it raises are answered by the handlers queued after this one.</summary>
    Private Shared Function Later(Of T As Form)(ByVal act As Action(Of T)) As Func(Of Form, Boolean)
        ' BeginInvoke lets the timer handler return so the queue moves on; run inline, a message
        ' box raised by act would still meet this handler at the head of the queue, which refuses
        ' message boxes, and would be closed as unexpected.
        Return Ui.Dlg(Of T)(Sub(f) f.BeginInvoke(Sub() act(f)))
    End Function

    Private Shared Sub SetEdit(ByVal f As Form, ByVal nr As String, ByVal name As String, ByVal anzahl As String)
        ' Nothing leaves the number box untouched, which the edit path needs because the box is
        ' disabled there.
        If nr IsNot Nothing Then Ui.Find(Of TextBox)(f, "tbZylinderNr").Text = nr
        Ui.Find(Of TextBox)(f, "tbZylinderName").Text = name
        Ui.Find(Of TextBox)(f, "tbZylinderAnzahl").Text = anzahl
    End Sub

    ' ---- SMZylinderEdit ----

    Private Shared Sub ContextZyl(ByVal host As Start.HostForm, ByVal text As String)
        Dim menu = Member(Of ContextMenuStrip)(host.Main, "cmnuSMZ")
        ' Raises the menu's item click for the first item with that text; a missing text makes
        ' First throw.
        Ui.Raise(menu, "OnItemClicked", New ToolStripItemClickedEventArgs(menu.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = text)))
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub Edit_creates_and_updates_a_cylinder_with_history()
        ' Lookup rows offered by the editor's length and color combos; '30/30' becomes row 0 of
        ' the picker used later.
        DbFixture.Exec("insert into t_schlm_lookup (type, short, long) values ('REG_1_zylinderlaenge', '30/30', 'kurz'), ('REG_1_zylinderfarbe', 'NI', 'Nickel')")
        ' Filled inside the dialog handlers and checked only after the dialog has closed.
        Dim nrEnabled = True, laenge As Object = Nothing
        Using ui As New Ui(), host = Ui.OpenMain()
            ' The editor sets its fields, opens the lookup editor from pbZylSystem (handled by the
            ' next queued handler), selects the newly added system value, and saves.
            ui.Add(Later(Of Form)(Sub(f)
                                      SetEdit(f, "Z3", "Lager", "2")
                                      Ui.Find(Of ComboBox)(f, "cbZylinderFarbe").SelectedValue = "NI - Nickel"
                                      Ui.Raise(Ui.Find(Of PictureBox)(f, "pbZylSystem"), "OnClick", EventArgs.Empty)
                                      Ui.Find(Of ComboBox)(f, "cbZylinderSystem").SelectedValue = "KABA"
                                      Ui.Find(Of Button)(f, "cmdEnd").PerformClick()
                                  End Sub))
            ' a new system value entered with LookupBearbeiten from the editor
            ui.Add(Later(Of Form)(Sub(f)
                                      Ui.Find(Of TextBox)(f, "tbLookupShort").Text = "KABA"
                                      Ui.Find(Of TextBox)(f, "tbLookupLong").Text = "Kaba Star"
                                      Ui.Find(Of Button)(f, "cmdAddLookup").PerformClick()
                                      Ui.Find(Of Button)(f, "cmdExit").PerformClick()
                                  End Sub))
            ' Both saves in this run end with the same success box; each gets one OK.
            Answers(ui, DialogResult.OK, DialogResult.OK)
            ' The editor is modal, so this call returns only after the queued handlers have closed
            ' it.
            ContextZyl(host, "Hinzufügen")
            Assert.Equal({"Speicherung erfolgreich", "Speicherung erfolgreich"}, ui.Messages)
            Assert.Equal(1, Count("t_schlm_zylinder where zylinder_nr = 'Z3' and zyl_name = 'Lager' and zyl_anzahl = 2 and hersteller_id = 1 and zylinderfarbe = 'NI - Nickel' and zylindersystem = 'KABA'"))
            ' The history row points at the cylinder's id through schluesselautoid, and its
            ' schluessel_nr column holds the cylinder number.
            Assert.Equal(1, Count("t_schlm_historie h join t_schlm_zylinder z on z.id = h.schluesselautoid where h.schluessel_nr = 'Z3' and z.zylinder_nr = 'Z3' and art = 'Zylinder Neu'"))
            Assert.Equal(1, Count("t_schlm_historie_erweitert where zylindernr = 'Z3' and aktion = 'Zylinder' and aktion2 = 'Neu'"))
            Assert.Contains(Zyl(host).Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.DataBoundItem("zylinder_nr")) = "Z3")

            ' Bearbeiten from the name link; the length is picked with FAuswahl from the lookup values.
            ui.Add(Later(Of Form)(Sub(f)
                                      ' Read while editing: an existing cylinder's number must be
                                      ' locked.
                                      nrEnabled = Ui.Find(Of TextBox)(f, "tbZylinderNr").Enabled
                                      SetEdit(f, Nothing, "Lager Ost", "4")
                                      Dim pb = Ui.Find(Of PictureBox)(f, "PictureBox2")
                                      ' PictureBox2 opens the picker handled next, which takes row
                                      ' 0 and thereby sets the length combo to "30/30".
                                      Ui.Raise(pb, "OnClick", EventArgs.Empty)
                                      laenge = Ui.Find(Of ComboBox)(f, "cbZylinderLaenge").SelectedValue
                                      Ui.Find(Of Button)(f, "cmdEnd").PerformClick()
                                  End Sub))
            ui.Add(Ui.Dlg(Of TORTERIO.BLL.FAuswahl)(Sub(a)
                                                        a.Grid.CurrentCell = a.Grid.Rows(0).Cells(0)
                                                        a.cmdOK.PerformClick()
                                                    End Sub))
            ' Answers the save confirmation of the edit.
            ui.Add(ui.Msg())
            ClickZyl(host, "Z3", "colZylName")
            Assert.False(nrEnabled)
            Assert.Equal("30/30", laenge)
            Assert.Equal(1, Count("t_schlm_zylinder where zylinder_nr = 'Z3' and zyl_name = 'Lager Ost' and zyl_anzahl = 4 and zylinderlaenge = '30/30'"))
            Assert.Equal(1, Count("t_schlm_historie where oldvalue = 'Lager' and newvalue = 'Lager Ost' and aenderungstyp = 'Änderung des Zylindernamen'"))
            Assert.Equal(1, Count("t_schlm_historie where oldvalue = '2' and newvalue = '4'"))
        End Using
    End Sub

    <Fact>
    Public Sub Edit_checks_refuse_bad_input()
        ' Two door links on Z1, so its count may not drop below 2.
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', @p0), (1, 'Z1', @p1)", T1, T2)
        Dim stillOpen = False
        Using ui As New Ui(), host = Ui.OpenMain()
            ' Neu: each bad input shows its message and the dialog stays open.
            ui.Add(Later(Of Form)(Sub(f)
                                      For Each t In {({"", "A", "1"}), ({"Z9", "", "1"}), ({"Z9", "A", "x"}), ({"Z9", "A", "0"}), ({"Z'9", "A", "1"}), ({"Z9", "A'", "1"}), ({"z1", "A", "1"})}
                                          SetEdit(f, t(0), t(1), t(2))
                                          Ui.Find(Of Button)(f, "cmdEnd").PerformClick()
                                      Next
                                      ' another maker than the system's: "No" saves nothing
                                      SetEdit(f, "Z9", "A", "1")
                                      Ui.Find(Of ComboBox)(f, "cbHersteller").SelectedValue = 2
                                      Ui.Find(Of Button)(f, "cmdEnd").PerformClick()
                                      stillOpen = f.Visible
                                      Ui.Find(Of Button)(f, "cmdExit").PerformClick()
                                  End Sub))
            ' One OK for each of the seven refused inputs.
            For i = 1 To 7
                ui.Add(ui.Msg())
            Next
            ui.Add(ui.Msg(DialogResult.No))
            ContextZyl(host, "Hinzufügen")
            Assert.True(stillOpen)
            ' Bearbeiten: the count may not fall below the two door assignments.
            ui.Add(Later(Of Form)(Sub(f)
                                      ' A count of 1 is below the two door links seeded for Z1.
                                      SetEdit(f, Nothing, "Eingang", "1")
                                      Ui.Find(Of Button)(f, "cmdEnd").PerformClick()
                                      Ui.Find(Of Button)(f, "cmdExit").PerformClick()
                                  End Sub))
            ui.Add(ui.Msg())
            ClickZyl(host, "Z1", "colZylName")
            Assert.Equal({"Bitte geben sie eine Zylinder-Nr. ein!", "Bitte geben sie einen Zylinder-Name ein!", "Bitte geben sie eine Anzahl an(numerisch und > 0)",
                          "Bitte geben sie eine Anzahl an(numerisch und > 0)", "Zylindernummer darf kein ' beinhalten", "Zylindername darf kein ' beinhalten",
                          "Zylindernummer ist in dieser Schließanlage bereits vorhanden"}, ui.Messages.Take(7))
            Assert.StartsWith("Hersteller des Zylinders ist ein unterschiedlich", ui.Messages(7))
            Assert.Equal({"Anzahl kann nicht mehr verringert werden!"}, ui.Messages.Skip(8))
            ' Still only Z1 and Z2: none of the attempts created Z9.
            Assert.Equal(2, Count("t_schlm_zylinder"))
            ' The refused edit leaves Z1's count at 2.
            Assert.Equal(2, CInt(DbFixture.Value("select zyl_anzahl from t_schlm_zylinder where zylinder_nr = 'Z1'")))
        End Using
    End Sub
    ' ---- "Zylinder - Plan", door panel ----

    <Fact>
    Public Sub Plan_assigns_a_door_a_window_and_furniture_and_the_panel_shows_them()
        ' Raises Z1's count to 3 so the three selected items fit.
        DbFixture.Exec("update t_schlm_zylinder set zyl_anzahl = 3 where zylinder_nr = 'Z1'")
        Using ui As New Ui(), host = OpenWithPlan(T1, F1, M1)
            ' Yes confirms the assignment, OK closes the success box.
            Answers(ui, DialogResult.Yes, DialogResult.OK)
            ' The door column assigns the current plan selection to the clicked cylinder.
            ClickZyl(host, "Z1", "colZylTuer")
            Assert.Equal({"Wollen Sie die ausgewählten Türen/Fenster/versperrbare Möbel wirklich dem Zylinder zuweisen?", "Zylinder wurde zugewiesen"}, ui.Messages)
            ' One link row per selected item, whatever its kind.
            Assert.Equal({F1, M1, T1}, Doors("Z1"))
            Assert.Equal(3, Count("t_schlm_historie where art = 'Zylinderzuweisung zu Tür/Fenster' and newvalue = 'Zylindernr.: Z1' and aenderungstyp like 'Zuweisung zur RKV_ID:%'"))
            Assert.Equal({F1, M1, T1}, DbFixture.Ds.RunQuery("select rkvid from t_schlm_historie_erweitert where aktion = 'Zylinder/Tür' order by rkvid").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
            ' the door panel: the selected door with its rooms' door numbers, the cylinder assigned to it
            Dim sel = Ui.Find(Of DataGridView)(host.Main, "dgSelectedTueren"), tz = Ui.Find(Of DataGridView)(host.Main, "dgTuerZylinder")
            Assert.True(tz.Visible)
            ' The panel's id column shows the door number 0.01, and the inner and outer columns
            ' show the TUERSNR values of R001 and R002.
            Assert.Equal("0.01", CStr(sel.Rows(0).DataBoundItem("rkv_id")))
            Assert.Equal("E.001", CStr(sel.Rows(0).DataBoundItem("innenTRSNR")))
            Assert.Equal("E.002", CStr(sel.Rows(0).DataBoundItem("aussenTRSNR")))
            ' Only the door T1 appears here, although the window and the furniture were assigned
            ' too.
            Assert.Equal({"0.01|Z1"}, tz.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.DataBoundItem("tuer_idAnzeige") & "|" & r.DataBoundItem("zylinder_nr")))
            ' the plan shows one current value per property: the door's earlier "Nein" is gone
            Assert.Equal({"Ja"}, TORTERIO.PlugInLib.PlugInManager.Published(T1).Values.SelectMany(Function(c) c.Values).Where(Function(v) v.Caption = "Zylinder zugewiesen").Select(Function(v) CStr(v.Value)))
        End Using
    End Sub

    <Fact>
    Public Sub Plan_refuses_no_selection_full_cylinder_too_many_and_asks_before_a_second_assignment()
        ' T1 already belongs to Z1, which sets up the second-assignment question at the end.
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', @p0)", T1)
        Using ui As New Ui(), host = OpenWithPlan()
            Answers(ui, DialogResult.OK, DialogResult.OK, DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.No)
            ' Nothing selected: refused before any question.
            ClickZyl(host, "Z2", "colZylTuer")
            DbFixture.Exec("update t_schlm_zylinder set zyl_anzahl = 1 where zylinder_nr = 'Z1'")
            ' Z1 now has count 1 and one door, so it is refused as full even though nothing is
            ' selected; the full check comes before the selection check.
            ClickZyl(host, "Z1", "colZylTuer")
            SelectInPlan(host, T2, M1)
            ' Z2 has room for 1 but two items are selected, so the confirmation is followed by
            ' "zuviele".
            ClickZyl(host, "Z2", "colZylTuer")
            ' two more doors for Z1, which has room for two and one door already
            DbFixture.Exec("update t_schlm_zylinder set zyl_anzahl = 2 where zylinder_nr = 'Z1'")
            ' Z1 now has room for two and holds one door, so two selected items are still one too
            ' many.
            ClickZyl(host, "Z1", "colZylTuer")
            DbFixture.Exec("update t_schlm_zylinder set zyl_anzahl = 3 where zylinder_nr = 'Z1'")
            SelectInPlan(host, T1)
            ' With room for three, selecting T1 again leads to the second-assignment question; No
            ' leaves Z1 with T1 only.
            ClickZyl(host, "Z1", "colZylTuer")
            Assert.Equal({"Keine Zuweisung möglich, da keine Türen/Fenster ausgewählt wurden!", "Es könne keine Zylinder mehr vergeben werden!",
                          "Wollen Sie die ausgewählten Türen/Fenster/versperrbare Möbel wirklich dem Zylinder zuweisen?", "Sie haben zuviele Türen ausgewählt!",
                          "Wollen Sie die ausgewählten Türen/Fenster/versperrbare Möbel wirklich dem Zylinder zuweisen?", "Sie haben zuviele Türen ausgewählt!",
                          "Wollen Sie die ausgewählten Türen/Fenster/versperrbare Möbel wirklich dem Zylinder zuweisen?",
                          "Der Tür('" & T1 & "') oder dem Fenster wurde der Zylinder(Z1) bereits zugeordnet!" & vbCrLf & "Wollen Sie den Zylinder trotzdem zuordnen? "}, ui.Messages)
            Assert.Equal({T1}, Doors("Z1"))
            Assert.Empty(Doors("Z2"))
        End Using
    End Sub

    <Fact>
    Public Sub Door_panel_zooms_to_and_deletes_an_assignment()
        ' M1 is on Z2 and T1 on Z1, so the panel shows a different cylinder depending on which is
        ' selected.
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z2', @p0), (1, 'Z1', @p1)", M1, T1)
        Using ui As New Ui(), host = OpenWithPlan(M1, T1)
            ' doors first: with a door selected the panel lists the doors only
            Dim tz = Ui.Find(Of DataGridView)(host.Main, "dgTuerZylinder")
            Assert.Equal({"Z1"}, tz.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.DataBoundItem("zylinder_nr"))))
            ' Going through M1+F1 before M1 alone forces a real selection change, so the panel
            ' reloads for the furniture.
            SelectInPlan(host, M1, F1)
            SelectInPlan(host, M1)
            Assert.Equal({"Z2"}, tz.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.DataBoundItem("zylinder_nr"))))
            ' For the furniture, the inner column holds the raw room id from ZU_RAUM_ID instead of
            ' a TUERSNR.
            Assert.Equal("1000010001EG00R001", CStr(Ui.Find(Of DataGridView)(host.Main, "dgSelectedTueren").Rows(0).DataBoundItem("innenTRSNR")))
            SelectInPlan(host, M1, T1, F1)
            SelectInPlan(host, M1)
            ' A right mouse-down on row 0, column 0 marks the panel row that the zoom item acts
            ' on.
            Ui.Raise(tz, "OnCellMouseDown", New DataGridViewCellMouseEventArgs(0, 0, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0)))
            ' The plan selection is changed after the row was marked, so the zoom has to go by the
            ' panel row, not by the plan.
            SelectInPlan(host, M1, F1)
            Member(Of ToolStripMenuItem)(host.Main, "ZoomZurTuerFensterToolStripMenuItem").PerformClick()
            Ui.Pump()
            Assert.Equal({M1}, Selected(host))
            ' Yes answers the delete confirmation raised by the delete column.
            Answers(ui, DialogResult.Yes)
            Ui.Raise(tz, "OnCellContentClick", New DataGridViewCellEventArgs(tz.Columns("colDelZuweisung").Index, 0))
            Ui.Pump()
            Assert.Equal({"Wollen Sie die Zuweisung wirklich löschen!"}, ui.Messages)
            Assert.Empty(Doors("Z2"))
            ' The deleted link disappears from the panel at once.
            Assert.Equal(0, tz.Rows.Count)
            Assert.Equal(1, Count("t_schlm_historie_erweitert where aktion2 = 'Zylinder entfernt' and zylindernr = 'Z2'"))
            ' a drawing that does not open: the zoom stops waiting for it
            Assert.False(HangsWithoutDrawing(host, Sub() Member(Of ToolStripMenuItem)(host.Main, "ZoomZurTuerFensterToolStripMenuItem").PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub Door_panel_headers_sort_its_columns_and_leave_the_blank_one()
        ' One door on each cylinder, so a sort direction shows in the order of the two rows.
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', @p0), (1, 'Z2', @p1)", T1, T2)
        Using ui As New Ui(), host = OpenWithPlan(T1, T2)
            Dim tz = Ui.Find(Of DataGridView)(host.Main, "dgTuerZylinder")
            Dim order = Function() tz.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.DataBoundItem("zylinder_nr"))).ToArray
            ' Two header clicks: the first sorts Z1, Z2 ascending, the second reverses it.
            Ui.GridClick(tz, "colZylZylinderID", -1) : Ui.GridClick(tz, "colZylZylinderID", -1)
            Assert.Equal({"Z2", "Z1"}, order())
            ' The fill column's header leaves the order and sets no sort glyph.
            Ui.GridClick(tz, "colZylFill", -1)
            Assert.Equal({"Z2", "Z1"}, order())
            Assert.Equal(SortOrder.None, tz.Columns("colZylFill").HeaderCell.SortGlyphDirection)
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Cylinder_number_header_sorts_by_the_padded_number_and_a_second_click_reverses()
        ' A plain text sort would give Z1, Z10, Z100, Z2; the expected Z1, Z2, Z10, Z100 is
        ' numeric order.
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl) values (1, 'Z100', 'Lager', 1), (1, 'Z10', 'Flur', 1)")
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim dg = Zyl(host)
            Dim order = Function() dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.DataBoundItem("zylinder_nr"))).ToArray
            Ui.GridClick(dg, "colZylinderNr", -1)
            Assert.Equal({"Z1", "Z2", "Z10", "Z100"}, order())
            Ui.GridClick(dg, "colZylinderNr", -1)
            Assert.Equal({"Z100", "Z10", "Z2", "Z1"}, order())
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    ' ---- SMZylinderTuerDelete, delete, copy ----

    <Fact>
    Public Sub TuerDelete_removes_the_ticked_doors()
        ' Two links on Z1, listed as tree nodes in the dialog.
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', @p0), (1, 'Z1', @p1)", T1, F1)
        Dim nodes As String() = Nothing
        Using ui As New Ui(), host = Ui.OpenMain()
            ui.Add(Later(Of Form)(Sub(f)
                                      Dim tv = Ui.Find(Of TreeView)(f, "TVTueren")
                                      nodes = tv.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
                                      ' Saving with nothing ticked gives "Keine Tür ausgewählt";
                                      ' after F1 is ticked, the second save removes its link and
                                      ' shows no box.
                                      Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                      tv.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = F1).Checked = True
                                      Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                  End Sub))
            Answers(ui, DialogResult.OK)
            ClickZyl(host, "Z1", "colZylTuerDelete")
            Assert.Equal({T1, F1}, nodes)
            Assert.Equal({"Keine Tür ausgewählt"}, ui.Messages)
            Assert.Equal({T1}, Doors("Z1"))
            Assert.Equal(1, Count("t_schlm_historie where art = 'Löschen Zuweisung zu Tür/Fenster' and newvalue = 'Zylindernr.:Z1'"))
            Assert.Equal(1, Count("t_schlm_historie_erweitert where aktion2 = 'Zylinder entfernt' and zylindernr = 'Z1'"))
            ' both history rows name the window, not the assignment row
            Assert.Equal(1, Count("t_schlm_historie where aenderungstyp = @p0", "Zuweisung zu RKV_ID:" & F1 & " entfernt"))
            Assert.Equal(1, Count("t_schlm_historie_erweitert where aktion2 = 'Zylinder entfernt' and rkvid = @p0", F1))
        End Using
    End Sub

    <Fact>
    Public Sub Delete_is_refused_while_linked()
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z2', @p0)", T1)
        Using ui As New Ui(), host = Ui.OpenMain()
            ' OK for the door refusal, OK for the key refusal (S1 is still on Z1), then No and Yes
            ' for the two delete questions.
            Answers(ui, DialogResult.OK, DialogResult.OK, DialogResult.No, DialogResult.Yes)
            ClickZyl(host, "Z2", "coZylinderDel")
            ClickZyl(host, "Z1", "coZylinderDel")
            ' With the door link gone, Z2 is free to be deleted.
            DbFixture.Exec("delete from t_schlm_zuweisung_tuer_sonst")
            ClickZyl(host, "Z2", "coZylinderDel")
            ' The first question was answered No, so only this second click deletes Z2.
            ClickZyl(host, "Z2", "coZylinderDel")
            Assert.Equal({"Der Zylinder ist noch einer Tür/Fenster/Möbel zugeordnet!", "Dem Zylinder sind noch Schlüssel zugewiesen!",
                          "Wollen Sie den Zylinder wirklich löschen?", "Wollen Sie den Zylinder wirklich löschen?"}, ui.Messages)
            Assert.Equal({"Z1"}, DbFixture.Ds.RunQuery("select zylinder_nr from t_schlm_zylinder").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
            ' The grid drops Z2 without a reload.
            Assert.Equal({"Z1"}, Zyl(host).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.DataBoundItem("zylinder_nr"))))
        End Using
    End Sub

    <Fact>
    Public Sub Copy_needs_both_fields_refuses_a_duplicate_and_copies_the_key_links()
        Dim alt = ""
        Using ui As New Ui(), host = Ui.OpenMain()
            ' The copy dialog is opened from Z1 and shows "number / name" of the source as
            ' read-only text.
            ui.Add(Later(Of SMZylZylinderKopieren)(Sub(f)
                                                       alt = Ui.Find(Of TextBox)(f, "tbZylAlt").Text
                                                       Ui.Find(Of TextBox)(f, "tbZylnrNeu").Text = "Z2"
                                                       ' Only the number is filled, so the dialog asks for
                                                       ' both fields.
                                                       Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                                       Ui.Find(Of TextBox)(f, "tbZylnameNeu").Text = "Eingang 2"
                                                       ' Z2 already exists in the system, so the copy is
                                                       ' refused.
                                                       Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                                       Ui.Find(Of TextBox)(f, "tbZylnrNeu").Text = "Z1a"
                                                       ' A new number succeeds and closes with "Kopieren
                                                       ' erfolgreich."
                                                       Ui.Find(Of Button)(f, "cmdSave").PerformClick()
                                                   End Sub))
            Answers(ui, DialogResult.OK, DialogResult.OK, DialogResult.OK)
            ClickZyl(host, "Z1", "colZylinderKopieren")
            Assert.Equal("Z1 / Eingang", alt)
            Assert.Equal({"Beide Felder müssen ausgefüllt werden.", "Zylindernr. bereits vorhanden. ", "Kopieren erfolgreich."}, ui.Messages)
            ' The copy keeps the source's maker and system.
            Assert.Equal(1, Count("t_schlm_zylinder where zylinder_nr = 'Z1a' and zyl_name = 'Eingang 2' and hersteller_id = 1 and anlagen_id = 1"))
            ' The key link of Z1 (S1) is copied onto the new cylinder.
            Assert.Equal(1, Count("t_schlm_zuweisung_zylinder where zylinder_nr = 'Z1a' and schluessel_nr = 'S1'"))
            Assert.Contains(Zyl(host).Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.DataBoundItem("zylinder_nr")) = "Z1a")
        End Using
    End Sub

    ' ---- SMSchluesselZylinder, SMZylAnzeige, documents ----

    <Fact>
    Public Sub Keys_are_ticked_for_the_cylinder()
        Dim before As String() = Nothing
        Using ui As New Ui(), host = Ui.OpenMain()
            ui.Add(Later(Of Form)(Sub(f)
                                      Dim tv = Ui.Find(Of TreeView)(f, "TVKeyList")
                                      ' Captures each node as "number - name" with "+" when
                                      ' ticked, so the starting ticks can be compared.
                                      before = tv.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text & If(n.Checked, "+", "")).ToArray
                                      ' The TreeNodeCollection string indexer looks up nodes by
                                      ' key, so the nodes are keyed by key number.
                                      tv.Nodes("S1").Checked = False
                                      tv.Nodes("S2").Checked = True
                                      Ui.Find(Of Button)(f, "cmdEnd").PerformClick()
                                  End Sub))
            ClickZyl(host, "Z1", "colZuweisen")
            Assert.Equal({"S1 - Haupt+", "S2 - Neben"}, before)
            ' S1 is removed from Z1 and S2 added, each with its own history entry and no message
            ' box.
            Assert.Equal(0, Count("t_schlm_zuweisung_zylinder where schluessel_nr = 'S1'"))
            Assert.Equal(1, Count("t_schlm_zuweisung_zylinder where schluessel_nr = 'S2' and zylinder_nr = 'Z1' and anlagen_id = 1"))
            Assert.Equal(1, Count("t_schlm_historie_erweitert where aktion = 'Zylinder/Schlüssel' and aktion2 = 'Zuweisung' and schluesselnr = 'S2'"))
            Assert.Equal(1, Count("t_schlm_historie_erweitert where aktion2 = 'ZylSchlZuw Entfernt' and schluesselnr = 'S1'"))
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Anzeige_shows_doors_keys_persons_and_goes_to_the_door()
        ' 'weg' matches no area, which makes the dialog show the "no longer present" text.
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', @p0), (1, 'Z1', 'weg')", T1)
        Using ui As New Ui(), host = Ui.OpenMain()
            ClickZyl(host, "Z1", "colEditZylinder")
            ' The dialog is shown non-modally: ClickZyl has returned and the form is still open.
            Dim f = Application.OpenForms.OfType(Of SMZylAnzeige).Single
            Dim dgT = Ui.Find(Of DataGridView)(f, "dgTuerZyl")
            ' The inner and outer texts combine "TuerSnr. :" with the room's TUERSNR; the
            ' parentheses are empty here.
            Assert.Equal("0.01|TuerSnr. : E.001 ()|TuerSnr. : E.002 ()", String.Join("|", {"tuer_idAnzeige", "innen", "aussen"}.Select(Function(c) dgT.Rows(0).DataBoundItem(c).ToString)))
            Assert.Equal("Tür nicht mehr vorhanden (weg)", dgT.Rows(1).DataBoundItem("tuer_idAnzeige"))
            Assert.Equal({"S1|Haupt"}, Ui.Find(Of DataGridView)(f, "dgKeyZyl").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.DataBoundItem("schluessel_nr") & "|" & r.DataBoundItem("schl_name")))
            Assert.Equal({"Müller, Hans"}, Ui.Find(Of DataGridView)(f, "dgPersZyl").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.DataBoundItem("ident"))))
            dgT.ClearSelection()
            dgT.Rows(0).Selected = True
            ' No drawing is open in the host yet, so going to the door first has to load the plan.
            Member(Of ToolStripMenuItem)(f, "GeheZumTuerFensterToolStripMenuItem").PerformClick()
            Ui.Pump()
            ' the door's drawing was not open: the host opens it and selects the door
            Assert.Equal(Plan, host.cbZeichnung.SelectedItem)
            Assert.Equal({T1}, Selected(host))
            ' a drawing that does not open: going to the door stops waiting for it
            Assert.False(HangsWithoutDrawing(host, Sub() Member(Of ToolStripMenuItem)(f, "GeheZumTuerFensterToolStripMenuItem").PerformClick()))
            ' Closed before Using ends so it does not outlive the host.
            f.Close()
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Documents_are_added_for_the_cylinder()
        Dim title = ""
        ' Passed to the constructor, so it is queued first; Later lets the file dialog opened by
        ' "Hinzufügen" be answered from FDoc's own loop.
        Using ui As New Ui(Later(Of TORTERIO.BLL.DRARALIO.FDoc)(Sub(d)
                                                                    title = d.Text
                                                                    d.cmdHinzufuegen.PerformClick()
                                                                    d.Close()
                                                                End Sub)), host = Ui.OpenMain()
            ' Pick creates the file if it is missing, because the dialog accepts only existing
            ' files.
            ui.Add(Ui.Pick("/tmp/zylinder.pdf"))
            ClickZyl(host, "Z1", "colDokumenteZylinder")
            Dim id = DbFixture.Value("select id from t_schlm_zylinder where zylinder_nr = 'Z1'")
            ' The document key is the system's lieg_id joined to the cylinder's database id.
            Assert.EndsWith("(100001-" & id & ")", title)
            ' The document row stores only the file name, without its folder.
            Assert.Equal(1, Count("t_doc_ext where rkv_id = @p0 and filename = 'zylinder.pdf'", "100001-" & id))
            ' The grid's document column is refreshed to show the new count.
            Assert.Equal("Dokumente (1)", Zyl(host).Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.DataBoundItem("zylinder_nr")) = "Z1").DataBoundItem("dokumente"))
        End Using
    End Sub

    ' ---- context menu, Türliste ----

    <Fact>
    Public Sub Context_menu_lists_up_to_nine_doors_and_zooms()
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', @p0)", T1)
        ' Ten generated ids X1 to X10 on Z2 (generate_series is PostgreSQL), more than the menu
        ' lists.
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) select 1, 'Z2', 'X' || g from generate_series(1, 10) g")
        Using ui As New Ui(), host = OpenWithPlan(F1)
            Dim menu = Member(Of ContextMenuStrip)(host.Main, "cmnuSMZ")
            For Each nr In {"Z2", "Z1"}
                Dim row = Zyl(host).Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.DataBoundItem("zylinder_nr")) = nr)
                Zyl(host).ClearSelection()
                row.Selected = True
                ' OnOpened rebuilds the door items for the selected row.
                Ui.Raise(menu, "OnOpened", EventArgs.Empty)
                If nr = "Z2" Then Assert.Equal(15, menu.Items.Count)
                If nr = "Z2" Then Assert.Equal("Noch weitere Zuw. vorhanden", menu.Items(14).Text)
            Next
            Assert.Equal(6, menu.Items.Count)
            ' The door item shows the id, the door number and the room attributes.
            Assert.Equal(T1 & " Türnummer:0.01 ZU_RAUM_INNEN:1000010001EG00R001 ZU_RAUM_AUSSEN:1000010001EG00R002", menu.Items(5).Text)
            ' Clicking the door item replaces the plan selection F1 with T1.
            Ui.Raise(menu, "OnItemClicked", New ToolStripItemClickedEventArgs(menu.Items(5)))
            Ui.Pump()
            Assert.Equal({T1}, Selected(host))
        End Using
    End Sub

    <Fact>
    Public Sub Tuerliste_needs_a_plan_filters_and_zooms()
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim item = Member(Of ToolStripMenuItem)(host.Main, "TuerlisteToolStripMenuItem")
            Answers(ui, DialogResult.OK)
            ' Without a loaded drawing, the door list refuses with a message.
            item.PerformClick()
            Ui.Pump()
            Assert.Equal({"Kein Plan geladen."}, ui.Messages)
            host.cbZeichnung.SelectedItem = Plan
            Ui.Pump()
            item.PerformClick()
            Ui.Pump()
            ' The door list is non-modal and stays open after the click.
            Dim f = Application.OpenForms.OfType(Of SMZylinderTuerliste).Single
            Dim dg = Ui.Find(Of DataGridView)(f, "dgTuerliste")
            ' Doors and windows of the plan are listed (the furniture is not), with the floor name
            ' from fmsproject and the inner room's TUERSNR; sorting T before F and then by text
            ' makes the order fixed.
            Assert.Equal({"T|" & T1 & "|Erdgeschoss|E.001", "T|" & T2 & "|Erdgeschoss|E.002", "F|" & F1 & "|Erdgeschoss|E.001"},
                         dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", {"fenstertuer", "rkv_id", "geschoss", "tuersnr"}.Select(Function(c) r.DataBoundItem(c).ToString))).OrderByDescending(Function(x) x(0)).ThenBy(Function(x) x))
            ' The filter applies while typing and leaves only the window, so the counter reads 1.
            Ui.Find(Of TextBox)(f, "txtFilterZylinder").Text = "f"
            Assert.Equal("Anzahl: 1", Ui.Find(Of Label)(f, "lbFilter").Text)
            Assert.Equal(F1, dg.Rows(0).DataBoundItem("rkv_id"))
            ' Clicking the id selects that item in the host's plan.
            Ui.Raise(dg, "OnCellContentClick", New DataGridViewCellEventArgs(dg.Columns("colRKVID").Index, 0))
            Ui.Pump()
            Assert.Equal({F1}, Selected(host))
            f.Close()
        End Using
    End Sub

    ' ---- FZylSchlNrAendern ----

    <Fact>
    Public Sub Numbers_of_a_cylinder_and_a_key_are_renamed_everywhere()
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', @p0)", T1)
        ' A history row with both old numbers, to check that the renames reach it.
        DbFixture.Exec("insert into t_schlm_historie_erweitert (anlagenid, zylindernr, schluesselnr, aktion) values (1, 'Z1', 'S1', 'x')")
        Using ui As New Ui(), host = Ui.OpenMain()
            ' The Z1 row is picked through the picker; each rename is tried first with a number
            ' that already exists (Z2, S2), then with a new one.
            ui.Add(Later(Of FZylSchlNrAendern)(Sub(f)
                                                   Ui.Find(Of Button)(f, "cmdAuswahlZylinder").PerformClick()
                                                   Ui.Find(Of TextBox)(f, "tbZylinderAuf").Text = "Z2"
                                                   Ui.Find(Of Button)(f, "cmdZylAendern").PerformClick()
                                                   Ui.Find(Of TextBox)(f, "tbZylinderAuf").Text = "Z1-neu"
                                                   Ui.Find(Of Button)(f, "cmdZylAendern").PerformClick()
                                                   Ui.Find(Of ComboBox)(f, "cmbSchluesselnrVon").SelectedValue = "S1"
                                                   Ui.Find(Of TextBox)(f, "tbSchluesselnrAuf").Text = "S2"
                                                   Ui.Find(Of Button)(f, "cmdSchluesselAendern").PerformClick()
                                                   Ui.Find(Of TextBox)(f, "tbSchluesselnrAuf").Text = "S1-neu"
                                                   Ui.Find(Of Button)(f, "cmdSchluesselAendern").PerformClick()
                                                   f.Close()
                                               End Sub))
            ui.Add(Ui.Dlg(Of TORTERIO.BLL.FAuswahl)(Sub(a)
                                                        a.Grid.CurrentCell = a.Grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.DataBoundItem("zylinder_nr")) = "Z1").Cells(0)
                                                        a.cmdOK.PerformClick()
                                                    End Sub))
            ' Four pairs: each attempt is asked first (Yes) and then answered by a notice (OK);
            ' the duplicate check comes after the question, which is why message 1 is the
            ' duplicate notice.
            Answers(ui, DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK)
            Member(Of ToolStripMenuItem)(host.Main, "cmnuZylnrAendern").PerformClick()
            Ui.Pump()
            Assert.Equal("Wollen Sie die Zylindernummer von ""Z1"" auf ""Z2"" ändern?", ui.Messages(0))
            Assert.StartsWith("Neue Zylindernummer ist in dieser Anlage bereits vorhanden.", ui.Messages(1))
            Assert.Equal("Zylindernummer wurde geändert", ui.Messages(3))
            Assert.StartsWith("Neue Schlüsselnummer ist in dieser Anlage bereits vorhanden.", ui.Messages(5))
            Assert.StartsWith("Schlüsselnummer wurde geändert", ui.Messages(7))
            ' The new numbers reach door links, key links, person assignments, history and the key
            ' table.
            Assert.Equal({T1}, Doors("Z1-neu"))
            Assert.Equal(1, Count("t_schlm_zylinder where zylinder_nr = 'Z1-neu'"))
            Assert.Equal(1, Count("t_schlm_zuweisung_zylinder where zylinder_nr = 'Z1-neu' and schluessel_nr = 'S1-neu'"))
            Assert.Equal(1, Count("t_schlm_zuweisung_personal where schluessel_nr = 'S1-neu'"))
            Assert.Equal(1, Count("t_schlm_historie_erweitert where zylindernr = 'Z1-neu' and schluesselnr = 'S1-neu'"))
            Assert.Equal(1, Count("t_schlm_schluessel where schluessel_nr = 'S1-neu'"))
            Assert.Contains(Zyl(host).Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.DataBoundItem("zylinder_nr")) = "Z1-neu")
        End Using
        ' An update that fails on the history table leaves both numbers as they were everywhere.
        DbFixture.Exec("alter table t_schlm_historie_erweitert add constraint nr_test check (zylindernr <> 'Z9' and schluesselnr <> 'S9')")
        ' Finally drops the constraint even if an assertion fails, so it does not stay on the
        ' table for later tests.
        Try
            Using ui As New Ui(), host = Ui.OpenMain()
                ui.Add(Later(Of FZylSchlNrAendern)(Sub(f)
                                                       ' The source number is set in the combo directly, so
                                                       ' no picker is queued.
                                                       Ui.Find(Of ComboBox)(f, "cmbZylinderVon").SelectedValue = "Z1-neu"
                                                       Ui.Find(Of TextBox)(f, "tbZylinderAuf").Text = "Z9"
                                                       Ui.Find(Of Button)(f, "cmdZylAendern").PerformClick()
                                                       Ui.Find(Of ComboBox)(f, "cmbSchluesselnrVon").SelectedValue = "S1-neu"
                                                       Ui.Find(Of TextBox)(f, "tbSchluesselnrAuf").Text = "S9"
                                                       Ui.Find(Of Button)(f, "cmdSchluesselAendern").PerformClick()
                                                       f.Close()
                                                   End Sub))
                ' Yes to each question, OK to each error notice.
                Answers(ui, DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK)
                Member(Of ToolStripMenuItem)(host.Main, "cmnuZylnrAendern").PerformClick()
                Ui.Pump()
                Assert.StartsWith("Fehler beim Ändern der Zylindernummer", ui.Messages(1))
                ' The key rename reports with the same text as the cylinder rename.
                Assert.StartsWith("Fehler beim Ändern der Zylindernummer", ui.Messages(3))
            End Using
        Finally
            DbFixture.Exec("alter table t_schlm_historie_erweitert drop constraint nr_test")
        End Try
        ' Checked after both Using blocks: every table still holds Z1-neu and S1-neu, so both
        ' failed renames were undone as a whole.
        Assert.Equal({T1}, Doors("Z1-neu"))
        Assert.Equal(1, Count("t_schlm_zylinder where zylinder_nr = 'Z1-neu'"))
        Assert.Equal(1, Count("t_schlm_zuweisung_zylinder where zylinder_nr = 'Z1-neu' and schluessel_nr = 'S1-neu'"))
        Assert.Equal(1, Count("t_schlm_schluessel where schluessel_nr = 'S1-neu'"))
        Assert.Equal(1, Count("t_schlm_zuweisung_personal where schluessel_nr = 'S1-neu'"))
    End Sub

    ''' <summary>
    ''' Queues one message-box answer per result, in order; each answers the next box that appears.
    ''' </summary>
    Private Shared Sub Answers(ByVal ui As Ui, ByVal ParamArray results As DialogResult())
        For Each r In results
            ui.Add(ui.Msg(r))
        Next
    End Sub
End Class
