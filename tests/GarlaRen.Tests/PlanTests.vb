Imports System.Reflection
Imports DRARALIOSecure
Imports Secure.Interface
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.Search

''' <summary>Plan selection, drawing change, data provider, highlighting and
''' search, driven through the start program's plan list, drawing combo and search box.</summary>
<Collection("ui")>
Public Class PlanTests
    Implements IDisposable

    ''' <summary>
    ''' Drawing path written into dwg_pfad of every seeded room and door. Choosing it in cbZeichnung
    ''' opens the plan that holds them, and the key-highlight test expects it to be the drawing
    ''' opened for the key's doors.
    ''' </summary>
    Private Const Dwg As String = "plaene/eg.xml"
    Private Const F As String = "1000010001EG00"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from an emptied database, no
    ''' published properties and empty session values. It then seeds one shared layout of rooms,
    ''' doors, keys and cylinders, which the asserts below are traced against.
    ''' </summary>
    Public Sub New()
        DbFixture.Clear()
        PlugInManager.Published.Clear()
        SessionService.Values.Clear()
        ' Three rooms (gewerk 49) and three doors (gewerk 47) on one drawing. Each door's
        ' ZU_RAUM_INNEN and ZU_RAUM_AUSSEN give its inner and outer room: T001 joins R001 and
        ' R002, T003 joins R003 and R002, and T002 has inner room R002 and an empty outer room.
        DbFixture.Exec("insert into t_items_area (rkv_id, gewerk_id, name, attributes, dwg_pfad) values " &
            "(@p0 || 'R001', 49, 'Raum 0.01', 'RAUMBUCHNUMMER:0.01\nTUERSNR:E.001\nNUTZUNG:Büro\n', @p1), (@p0 || 'R002', 49, 'Raum 0.02', 'RAUMBUCHNUMMER:0.02\n', @p1), " &
            "(@p0 || 'R003', 49, 'Raum 0.03', 'RAUMBUCHNUMMER:0.03\n', @p1), " &
            "(@p0 || 'T001', 47, 'Tür 0.01', 'TUERNUMMER:0.01\nZU_RAUM_INNEN:' || @p0 || 'R001\nZU_RAUM_AUSSEN:' || @p0 || 'R002\n', @p1), " &
            "(@p0 || 'T002', 47, 'Tür 0.02', 'TUERNUMMER:0.02\nZU_RAUM_INNEN:' || @p0 || 'R002\nZU_RAUM_AUSSEN:\n', @p1), " &
            "(@p0 || 'T003', 47, 'Tür 0.03', 'TUERNUMMER:0.03\nZU_RAUM_INNEN:' || @p0 || 'R003\nZU_RAUM_AUSSEN:' || @p0 || 'R002\n', @p1)", F, Dwg)
        ' Two persons, linked to key assignments only through their person numbers further down.
        DbFixture.Exec("insert into t_fms_person (pnr, ident, dvernr) values ('0001001', 'Müller, Hans', 0), ('0001002', 'Schmidt, Eva', 0)")
        ' Two active systems, but only system 1 receives cylinders, keys and assignments, so
        ' system 2 has nothing on this drawing; the first test relies on that.
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, obj_id, inaktiv) values (1, 'Anlage Nord', 'N1', '100001', '0001', false), (2, 'Anlage Süd', 'S1', '200002', '0001', false)")
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl, zylindersystem) values (1, 'Z1', 'Eingang', 1, 'EVVA'), (1, 'Z2', 'Lager', 1, 'EVVA')")
        DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl) values (1, 'S1', 'Haupt', 2), (1, 'S2', 'Lagerschlüssel', 1), (1, 'S3', 'Frei', 1)")
        ' Key S1 opens Z1 and Z2, S2 opens only Z2, and S3 opens nothing, which makes S3 the key
        ' without assignment in the highlight tests.
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, schluessel_nr, zylinder_nr) values (1, 'S1', 'Z1'), (1, 'S1', 'Z2'), (1, 'S2', 'Z2')")
        ' Z1 sits in T001 and Z2 in T003, while T002 gets no cylinder and so is published with
        ' "Zylinder zugewiesen: Nein". Example chain: S2 → Z2 → T003 → inner room R003, so R003
        ' carries key S2.
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', @p0 || 'T001'), (1, 'Z2', @p0 || 'T003')", F)
        ' The first person holds S1 and the second holds S3. Since S3 opens no cylinder,
        ' highlighting the second person finds no valid assignment.
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) values (1, 'S1', '0001001', '01-02-2026'), (1, 'S3', '0001002', '01-02-2026')")
    End Sub

    ''' <summary>All published properties of an element as "Caption: Value".</summary>
    Private Shared Function Props(ByVal id As String) As List(Of String)
        ' Published is keyed by the full element id and maps each category to PropertyValue
        ' entries, whose ToString is compared in the asserts. An unpublished element yields an
        ' empty list, so Assert.Empty(Props(id)) means the element was not published.
        Dim cats As Dictionary(Of String, Dictionary(Of String, PropertyValue)) = Nothing
        If Not PlugInManager.Published.TryGetValue(F & id, cats) Then Return New List(Of String)
        Return cats.Values.SelectMany(Function(c) c.Values.Select(Function(v) v.ToString)).ToList
    End Function

    ''' <summary>
    ''' Opens the start program and switches the drawing combo to Dwg. Pump follows so that the
    ''' drawing change has been handled before any test asserts against the plan list.
    ''' </summary>
    Private Shared Function Opened() As Start.HostForm
        Dim host = Ui.OpenMain()
        host.cbZeichnung.SelectedItem = Dwg
        Ui.Pump()
        Return host
    End Function

    Private Shared Sub SelectInPlan(ByVal host As Start.HostForm, ByVal id As String)
        ' Clearing first leaves the target as the only selected element. It also makes re-choosing
        ' an already selected element register as a new selection, which the publish-limit test
        ' needs in order to republish T003.
        host.lbPlan.ClearSelected()
        ' Entries are matched by their text containing the full id. First throws when the drawing
        ' lacks the element, so the test fails at this point.
        host.lbPlan.SelectedItem = host.lbPlan.Items.Cast(Of Object).First(Function(o) o.ToString.Contains(F & id))
        Ui.Pump()
    End Sub

    ''' <summary>
    ''' System 2 is chosen before the drawing opens, but every cylinder assignment on the drawing is
    ''' in system 1, so opening it must switch the combo back to 1. The six plan items are the three
    ''' rooms and three doors. T001 shows Z1, key S1 through the S1–Z1 link, the holder of S1 as
    ''' person 1, and the RBNR of its inner room R001.
    ''' </summary>
    <Fact>
    Public Sub Opening_a_drawing_selects_its_system_and_publishes_all()
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim cb = Ui.Find(Of ComboBox)(host.Main, "cbSchliessanlage")
            cb.SelectedValue = 2
            host.cbZeichnung.SelectedItem = Dwg
            Ui.Pump()
            Assert.Equal(1, CInt(cb.SelectedValue))
            Assert.Equal(6, host.lbPlan.Items.Count)
            Assert.Contains("Zylindernummer: Z1", Props("T001"))
            Assert.Contains("Schlüsselnummer: S1", Props("T001"))
            Assert.Contains("Person 1: Müller, Hans", Props("T001"))
            Assert.Contains("RBNR: 0.01", Props("T001"))
            Assert.Contains("Zylinder zugewiesen: Nein", Props("T002"))
            ' R003 is no door but inherits keys through T003: Z2 is opened by S2, so the room
            ' lists S2.
            Assert.Contains("Schlüsselnummer: S2", Props("R003"))
            SelectInPlan(host, "T001")
            ' Each tbEigenschaften line is the element name followed by caption and value, here
            ' the system of T001's cylinder Z1.
            Assert.Contains("Tür 0.01 Zylindersystem: EVVA", host.tbEigenschaften.Lines)
            ' No message box may have appeared during any of the steps above.
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub A_drawing_without_rooms_publishes_its_floor()
        ' A door on a drawing of its own whose inner room is empty. It is still published once
        ' that drawing opens, carrying the Z2 assignment added on the next line.
        DbFixture.Exec("insert into t_items_area (rkv_id, gewerk_id, name, attributes, dwg_pfad) values (@p0 || 'T009', 47, 'Tür 0.09', 'ZU_RAUM_INNEN:\n', 'plaene/eg-tueren.xml')", F)
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z2', @p0 || 'T009')", F)
        Using ui As New Ui(), host = Ui.OpenMain()
            host.cbZeichnung.SelectedItem = "plaene/eg-tueren.xml"
            Ui.Pump()
            Assert.Contains("Zylindernummer: Z2", Props("T009"))
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Selecting_doors_and_rooms_fills_the_door_panel_history_and_properties()
        Using ui As New Ui(), host = Opened()
            ' Clearing after the drawing has opened leaves only what the selection publishes:
            ' selecting T001 publishes T001, and T003 stays unpublished.
            PlugInManager.Published.Clear()
            SelectInPlan(host, "T001")
            Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgTuerZylinder")
            ' The door panel's grid is bound to a DataTable whose first row holds the cylinder of
            ' the selected door.
            Assert.Equal("Z1", CType(dg.DataSource, DataTable).Rows(0)("zylinder_nr"))
            Assert.Contains("Schlüsselnummer: S1", Props("T001"))
            Assert.Empty(Props("T003"))

            ' With the room history window open, selecting R003 in the plan sets the window's
            ' label to the full room id. R003 is published with Z2, which it gets through T003.
            Item(host, "cmnuRaumhistorie").PerformClick()
            Ui.Pump()
            SelectInPlan(host, "R003")
            Dim hist = Application.OpenForms.OfType(Of GarlaRen.FRaumhistorie).Single
            Assert.Equal(F & "R003", Ui.Find(Of Label)(hist, "lbSelRaum").Text)
            Assert.Contains("Zylindernummer: Z2", Props("R003"))
            Assert.Contains("Raum 0.03 Schlüsselnummer: S2", host.tbEigenschaften.Lines)
            ' Closing the history window and selecting again checks that selection still works
            ' without the window and raises no message.
            hist.Close()
            SelectInPlan(host, "R001")
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Publish_limit_marks_the_exceeded_count()
        Using ui As New Ui(), host = Opened()
            ' The limit box is a non-public property of SmMain, so it is read through reflection.
            ' With a limit of 2, T003 (Z2, opened by S1 and S2) stops after two properties and
            ' ends with the marker line, so S2 is absent.
            Dim box = CType(GetType(GarlaRen.SmMain).GetProperty("cmdVerwaltungAnzahlPublish", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(host.Main), ToolStripTextBox)
            box.Text = "2"
            SelectInPlan(host, "T003")
            Assert.Contains("max. Zuwesiung: max. Eigenschaftsanzahl (2) überschritten.", Props("T003"))
            Assert.DoesNotContain("Schlüsselnummer: S2", Props("T003"))
            SelectInPlan(host, "R003")      ' rooms stop at the limit without a marker
            Assert.Contains("Schlüsselnummer: S1", Props("R003"))
            Assert.DoesNotContain(Props("R003"), Function(p) p.Contains("S2") OrElse p.StartsWith("max."))
            box.Text = "x"      ' not a number: the limit stays
            ' Selecting another element and then T003 again republishes T003 under the kept limit
            ' of 2, so the marker is back.
            SelectInPlan(host, "T001")
            SelectInPlan(host, "T003")
            Assert.Contains("max. Zuwesiung: max. Eigenschaftsanzahl (2) überschritten.", Props("T003"))
            box.Text = "0"      ' no limit
            SelectInPlan(host, "T001")
            SelectInPlan(host, "T003")
            ' With the limit off, T003 lists S2 again and carries no marker.
            Assert.Contains("Schlüsselnummer: S2", Props("T003"))
            Assert.DoesNotContain(Props("T003"), Function(p) p.StartsWith("max."))
        End Using
    End Sub

    ''' <summary>
    ''' Finds the key's row by colKeyNr and right-clicks it, which is how the key context menu is
    ''' reached. First throws for a key that is not in the grid.
    ''' </summary>
    Private Shared Sub RightClickKey(ByVal host As Start.HostForm, ByVal nr As String)
        Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgSchluessel")
        Ui.GridClick(dg, "colKeyNr", dg.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colKeyNr").Value) = nr).Index, MouseButtons.Right)
    End Sub

    ''' <summary>
    ''' Menu items are read by name from non-public instance properties of SmMain through
    ''' reflection.
    ''' </summary>
    Private Shared Function Item(ByVal host As Start.HostForm, ByVal name As String) As ToolStripMenuItem
        Return CType(GetType(GarlaRen.SmMain).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(host.Main), ToolStripMenuItem)
    End Function

    <Fact>
    Public Sub Key_highlight_colours_the_rooms_and_is_cleared()
        Using ui As New Ui(), host = Opened()
            ' S1 opens Z1 and Z2, so the highlight reaches T001 and T003. Their inner rooms R001
            ' and R003 get the inner access property, and R002, the outer room of both, gets the
            ' outer one.
            RightClickKey(host, "S1")
            Item(host, "SchlüsselHervorhebeToolStripMenuItem").PerformClick()
            Ui.Pump()
            Assert.Contains("Schlüsselzugang (innen): Zugang(innen)", Props("R001"))
            Assert.Contains("Schlüsselzugang (innen): Zugang(innen)", Props("R003"))
            Assert.Contains("Schlüsselzugang (aussen): Zugang(aussen)", Props("R002"))
            ' The highlight also turns on the coloring switch in session values, stored as the
            ' string "True".
            Assert.Equal("True", SessionService.Get("PropertyColor_SetColoringOnOff", ""))
            Dim clear = Ui.Find(Of Button)(host.Main, "cmdHervorhebungLoeschen")
            Assert.True(clear.Enabled)
            ' The clear button is enabled only while a highlight is active. Clicking it removes
            ' the access properties and disables the button again.
            clear.PerformClick()
            Assert.DoesNotContain(Props("R001"), Function(p) p.StartsWith("Schlüsselzugang"))
            Assert.DoesNotContain(Props("R002"), Function(p) p.StartsWith("Schlüsselzugang"))
            Assert.False(clear.Enabled)
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Key_highlight_without_assignment_or_plan_asks()
        Using ui As New Ui(), host = Ui.OpenMain()
            ' No drawing is opened here, and system 1 is chosen directly. The queued OK answers
            ' the message for S3, which opens no cylinder, and nothing gets published.
            Ui.Find(Of ComboBox)(host.Main, "cbSchliessanlage").SelectedValue = 1
            ui.Add(ui.Msg(DialogResult.OK))
            RightClickKey(host, "S3")
            Item(host, "SchlüsselHervorhebeToolStripMenuItem").PerformClick()
            Assert.Contains("Zu dem ausgewählten Schlüssel ('S3') gibt es in der ausgewählten Schließanlage keine Zuweisung", ui.Messages.Single)
            Assert.Empty(Props("R001"))

            ' No plan opened: the user is asked and the drawing with the key's doors is opened.
            ui.Add(ui.Msg(DialogResult.Yes))
            ' S1 has assignments, but no plan is loaded. The queued Yes answers the question,
            ' after which the drawing of the key's doors (Dwg) is current and R001 is highlighted.
            RightClickKey(host, "S1")
            Item(host, "SchlüsselHervorhebeToolStripMenuItem").PerformClick()
            Ui.Pump()
            ' Messages(1) is the second message of this test, coming after the S3 message.
            Assert.StartsWith("Es ist kein Plan geladen", ui.Messages(1))
            Assert.Equal(Dwg, TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.XMLPath)
            Assert.Contains("Schlüsselzugang (innen): Zugang(innen)", Props("R001"))
        End Using
    End Sub

    ''' <summary>
    ''' Clears the grid's selection and selects the row whose bound "ident" equals the name, so the
    ''' person menu acts on exactly one person. First throws if the name is absent.
    ''' </summary>
    Private Shared Sub SelectPerson(ByVal host As Start.HostForm, ByVal name As String)
        Dim dg = Ui.Find(Of DataGridView)(host.Main, "dgPersonal")
        dg.ClearSelection()
        dg.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.DataBoundItem("ident")) = name).Selected = True
    End Sub

    <Fact>
    Public Sub Person_highlight_colours_rooms_or_doors()
        ' a window of Z1 to a room of its own
        DbFixture.Exec("insert into t_items_area (rkv_id, gewerk_id, name, attributes, dwg_pfad) values (@p0 || 'R004', 49, 'Raum 0.04', 'RAUMBUCHNUMMER:0.04\n', @p1), " &
                       "(@p0 || 'F001', 46, 'Fenster 0.01', 'ZU_RAUM_INNEN:' || @p0 || 'R004\n', @p1)", F, Dwg)
        ' The window F001 (gewerk 46) has R004 as its inner room and gets Z1, so S1 reaches R004
        ' only through this window.
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', @p0 || 'F001')", F)
        Using ui As New Ui(), host = Opened()
            ' The first person holds S1, which opens Z1 and Z2. The room highlight therefore marks
            ' R001, R003 and R004 as inner and R002 as outer.
            SelectPerson(host, "Müller, Hans")
            Item(host, "PersonHervorhebenToolStripMenuItem").PerformClick()
            Assert.Contains("Schlüsselzugang (innen): Zugang(innen)", Props("R001"))
            Assert.Contains("Schlüsselzugang (aussen): Zugang(aussen)", Props("R002"))
            Assert.Contains("Schlüsselzugang (innen): Zugang(innen)", Props("R004"))
            Item(host, "PersonHervorhebenTürenToolStripMenuItem").PerformClick()
            ' the door highlight clears the rooms first, the window's room too
            Assert.DoesNotContain(Props("R004"), Function(p) p.StartsWith("Schlüsselzugang"))
            ' The door highlight marks doors and windows whose cylinder S1 opens. T002 has no
            ' cylinder and stays unmarked.
            Assert.Contains("Schlüsselzugang Tür: ZugangTür", Props("T001"))
            Assert.Contains("Schlüsselzugang Tür: ZugangTür", Props("T003"))
            Assert.DoesNotContain(Props("T002"), Function(p) p.StartsWith("Schlüsselzugang"))
            ' The door highlight stores the colored property as "caption;name" in session values.
            Assert.Equal("Schlüsselmanagement Zugang Tür;SM_KeyzugangTuer", SessionService.Get("PropertyColor_SetColorProperty", ""))
            Assert.Empty(ui.Messages)
            ' "Hervorhebung löschen" clears the doors too
            Ui.Find(Of Button)(host.Main, "cmdHervorhebungLoeschen").PerformClick()
            Assert.DoesNotContain(Props("T001"), Function(p) p.StartsWith("Schlüsselzugang"))
            Assert.DoesNotContain(Props("T003"), Function(p) p.StartsWith("Schlüsselzugang"))

            ' A person without keys: nothing to colour.
            ui.Add(ui.Msg())
            ' The second person holds only S3, which opens no cylinder. The door highlight
            ' therefore raises the single message queued above and colors nothing.
            SelectPerson(host, "Schmidt, Eva")
            Item(host, "PersonHervorhebenTürenToolStripMenuItem").PerformClick()
            Assert.Equal({"Keine gültige Zuweisung zu dieser Person vorhanden"}, ui.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Sets the search field and text, then raises the protected OnKeyDown with Enter, which starts
    ''' the search. The hit list comes back as text.
    ''' </summary>
    Private Shared Function Search(ByVal host As Start.HostForm, ByVal field As String, ByVal text As String) As List(Of String)
        host.cbSuchfeld.SelectedItem = field
        host.tbSuche.Text = text
        Ui.Raise(host.tbSuche, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Return host.lbTreffer.Items.Cast(Of Object).Select(Function(o) o.ToString).ToList
    End Function

    <Fact>
    Public Sub Search_box_finds_keys_and_cylinders_and_zooms()
        Using ui As New Ui(), host = Opened()
            ' The field combo offers key, cylinder and system, in that order.
            Assert.Equal({"Schlüsselnr.", "Zylindernr.", "Schließanlage"}, host.cbSuchfeld.Items.Cast(Of String))
            ' The key search ignores case, so "s2" finds S2. The first hit is its link line
            ' (system | cylinder | cylinder name | key | key name), and further hits bring the
            ' total to four.
            Dim hits = Search(host, "Schlüsselnr.", "s2")
            Assert.Equal("Anlage Nord | Z2 | Lager | S2 | Lagerschlüssel", hits(0))
            Assert.Equal(4, hits.Count)
            ' Double-clicking the second hit, an RKVElement, selects the element with the same id
            ' in the plan list.
            host.lbTreffer.SelectedIndex = 1
            Ui.Raise(host.lbTreffer, "OnDoubleClick", EventArgs.Empty)
            Ui.Pump()
            Assert.Equal(CType(host.lbTreffer.Items(1), RKVElement).RKVId, CType(host.lbPlan.SelectedItem, TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.TORTERIOGBase).RKVId)
            ' "*" matches every key, and the three hits containing " | S" are the three
            ' key–cylinder links S1–Z1, S1–Z2 and S2–Z2.
            Assert.Equal(3, Search(host, "Schlüsselnr.", "*").Where(Function(h) h.Contains(" | S")).Count)
            ' The cylinder search also matches the cylinder name, case ignored: "ein*" finds Z1 by
            ' its name. Filtering on "|" keeps only the link line, which has no key columns.
            Assert.Equal({"Anlage Nord | Z1 | Eingang"}, Search(host, "Zylindernr.", "ein*").Where(Function(h) h.Contains("|")))
            Assert.Empty(Search(host, "Zylindernr.", "Z9"))
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Search_criteria_are_checked()
        Using ui As New Ui(), host = Opened()
            ' Two answers are queued for the two messages asserted below. Because exactly two
            ' arrive, the search with every criterion Nothing returns no entries without raising a
            ' message.
            ui.Add(ui.Msg())
            ui.Add(ui.Msg())
            ' The provider is a shared instance. run fills its three parameters with key, cylinder
            ' and system, in that order, and searches with them.
            Dim p = GarlaRen.SMManSearchProvider.Instance
            Dim run = Function(k As String, z As String, a As String)
                          p.Parameters(0).Value = k : p.Parameters(1).Value = z : p.Parameters(2).Value = a
                          Return p.Search(p.Parameters)
                      End Function
            Assert.Empty(run(Nothing, Nothing, Nothing).Entries)
            ' Searching by system alone is refused with a message and no hits, and key plus
            ' cylinder together is refused as well.
            Assert.Empty(Search(host, "Schließanlage", "Anlage*"))
            Assert.Empty(run("S1", "Z1", Nothing).Entries)
            Assert.Equal({"Nur nach der Schließanlage alleine kann nicht gesucht werden.", "Es kann nicht nach Beiden Kriterien gesucht werden."}, ui.Messages)
            ' S1 with a system pattern, matched case-insensitively, gives two entries, matching
            ' the two cylinders S1 opens. S1 is not in system 2, so naming that system finds
            ' nothing, and Z2 with a system pattern gives one entry.
            Assert.Equal(2, run("S1", Nothing, "anlage n*").Entries.Count)
            Assert.Empty(run("S1", Nothing, "Anlage Süd").Entries)
            Assert.Single(run(Nothing, "Z2", "Anlage*").Entries)
            ' Once the shared default policy is replaced by one with both flags False, Search
            ' returns Nothing instead of a result.
            DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(100, False, False)
            Assert.Null(run("S1", Nothing, Nothing))
        End Using
    End Sub

    ''' <summary>
    ''' DefaultPolicy is shared state. Dispose runs after every test and restores the policy with
    ''' both flags True, so the change in Search_criteria_are_checked does not carry into other
    ''' tests.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(100, True, True)
    End Sub
End Class
