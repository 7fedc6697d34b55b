Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports GarlaRen
Imports OfficeOpenXml

''' <summary>"Import / Export" (SMImpExp), MsgBoxJaAlleNeinKeine and FProgress.</summary>
<Collection("ui")>
Public Class ImpExpTests
    Implements IDisposable

    ''' <summary>
    ''' Paths of every workbook this instance wrote; Book names new files by its count, and Dispose
    ''' deletes them.
    ''' </summary>
    Private ReadOnly m_files As New List(Of String)

    Public Sub New()
        DbFixture.Clear()
        DbFixture.Exec("insert into t_schlm_hersteller (id, name, kategorie) values (1, 'Hersteller AG', 1), (2, 'Lieferant KG', 2)")
        ' System 1 is the one Run selects in SmMain; it points to maker 1 and supplier 2, which
        ' the export writes into one cell.
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, obj_id, inaktiv, hersteller_id, lieferanten_id) values (1, 'Anlage Nord', 'N1', '100001', '0001', false, 1, 2)")
        ' ALT is the marker cylinder: a Neuimport removes it, while Update and a rolled-back
        ' import keep it.
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl) values (1, 'ALT', 'Alt', 1)")
    End Sub

    ''' <summary>A workbook of text cells, one sheet "Blatt1", "Blatt2", … per array of address/text pairs.</summary>
    Private Function Book(ParamArray sheets As String()()) As String
        ' The count is read before Book adds the path, so the files of one test differ, e.g. the
        ' third workbook becomes garlaren_ie_2.xlsx.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath, "garlaren_ie_" & m_files.Count & ".xlsx")
        Return Book(path, sheets)
    End Function

    Private Function Book(ByVal path As String, ParamArray sheets As String()()) As String
        ' Deleting first makes EPPlus start an empty package instead of opening a leftover file of
        ' the same name.
        File.Delete(path)
        ' Registered before writing, so Dispose also removes a file whose save failed.
        m_files.Add(path)
        Using p As New ExcelPackage(New FileInfo(path))
            For i = 0 To sheets.Length - 1
                Dim ws = p.Workbook.Worksheets.Add("Blatt" & (i + 1))
                ' Each sheet array alternates address and text, so it must have an even length and
                ' the loop steps by two.
                For j = 0 To sheets(i).Length - 1 Step 2
                    ' Every value is written as a string, so counts such as "2" reach the imports
                    ' as text cells.
                    ws.Cells(sheets(i)(j)).Value = sheets(i)(j + 1)
                Next
            Next
            p.Save()
        End Using
        Return path
    End Function

    ''' <summary>Answers the next "Anzahl ändern..." question with the button.</summary>
    Private Shared Function Ask(ByVal button As String) As Func(Of Form, Boolean)
        ' The handler clicks the named button on the question box, e.g. cmdAlle, cmdKeine, cmdNein
        ' or cmdJa.
        Return Ui.Dlg(Of MsgBoxJaAlleNeinKeine)(Sub(m) Ui.Find(Of Button)(m, button).PerformClick())
    End Function

    ''' <summary>Runs act with a Ui of its own (the outer Ui's timer waits while its handler runs) that answers in turn:
    ''' a DialogResult answers a message box, a function a dialog. Returns the message texts.</summary>
    Private Shared Function Answer(ByVal act As Action, ParamArray answers As Object()) As List(Of String)
        Using u As New Ui()
            For Each a In answers
                ' A DialogResult answers a message box, and anything else must be a Func(Of Form,
                ' Boolean), or the CType throws.
                u.Add(If(TypeOf a Is DialogResult, u.Msg(CType(a, DialogResult)), CType(a, Func(Of Form, Boolean))))
            Next
            act()
            Ui.Pump()
            Return u.Messages
        End Using
    End Function

    Private Shared Sub Link(ByVal f As Form, ByVal name As String)
        ' LinkLabel offers no public way to raise LinkClicked, so the protected OnLinkClicked is
        ' invoked by reflection with args that carry no Link.
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Ui.Find(Of LinkLabel)(f, name), {New LinkLabelLinkClickedEventArgs(Nothing)})
    End Sub

    ''' <summary>Picks the file with the button, then starts the import link, answering the rest; returns the messages.</summary>
    Private Shared Function Import(ByVal f As Form, ByVal button As String, ByVal path As String, ByVal link As String, ParamArray answers As Object()) As List(Of String)
        ' The file is chosen in its own Answer round, so its dialog is answered before the
        ' import's questions are queued.
        Choose(f, button, path)
        Return Answer(Sub() ImpExpTests.Link(f, link), answers)
    End Function

    Private Shared Sub Choose(ByVal f As Form, ByVal button As String, ByVal path As String)
        Answer(Sub() Ui.Find(Of Button)(f, button).PerformClick(), Ui.Pick(path))
    End Sub

    Private Shared Function Progress() As String
        ' The newest progress window is read because earlier imports in the same test may leave
        ' theirs open; its tbMeldung holds the import log.
        Return Ui.Find(Of TextBox)(Application.OpenForms.OfType(Of FProgress).Last, "tbMeldung").Text
    End Function

    ''' <summary>Presses "Import / Export" in SmMain for system 1, runs act in the dialog and closes it; returns the window.</summary>
    Private Shared Function Run(ByVal act As Action(Of SMImpExp)) As Start.HostForm
        Dim host = Ui.OpenMain()
        ' The dialog handler pumps once before act so the dialog has finished loading, and then
        ' closes the dialog with cmdClose.
        Using ui As New Ui(Ui.Dlg(Of SMImpExp)(Sub(f)
                                                     Ui.Pump()
                                                     act(f)
                                                     Ui.Find(Of Button)(f, "cmdClose").PerformClick()
                                                 End Sub))
            ' System 1 must be selected before cmdImpExp is pressed, because the dialog is opened
            ' for the selected system.
            Ui.Find(Of ComboBox)(host.Main, "cbSchliessanlage").SelectedValue = 1
            Ui.Find(Of Button)(host.Main, "cmdImpExp").PerformClick()
            Ui.Pump()
        End Using
        ' The host is returned undisposed; callers dispose it in a Using block or right after Run.
        Return host
    End Function

    Private Shared Function Rows(ByVal sql As String) As String()
        ' Each row becomes its values joined by "|", e.g. Z1, Eingang and 2 give "Z1|Eingang|2";
        ' Convert.ToString turns DBNull into an empty part.
        Return DbFixture.Ds.RunQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v)))).ToArray
    End Function

    Private Shared Function Cylinders() As String()
        ' Ordered by number so the assertions don't depend on insert order.
        Return Rows("select zylinder_nr, zyl_name, zyl_anzahl from t_schlm_zylinder where anlagen_id = 1 order by zylinder_nr")
    End Function

    Private Shared Function Keys() As String()
        Return Rows("select schluessel_nr, schl_name, schl_anzahl from t_schlm_schluessel where anlagen_id = 1 order by schluessel_nr")
    End Function

    Private Shared Function Pairs() As String()
        ' "order by 1, 2" sorts by cylinder number and then by key number under the database's
        ' collation.
        Return Rows("select zylinder_nr, schluessel_nr from t_schlm_zuweisung_zylinder where anlagen_id = 1 order by 1, 2")
    End Function

    ''' <summary>The plan layout of Neuimport/Update/Export: cylinders from row 9 (B name, C count, F..I, J number),
    ''' keys from column K (row 8 number, 7 name, 6 count, 4 lost, 3 Art, 2 Mehrfach), "X" where a key opens.</summary>
    Private Function Plan(ParamArray extra As String()) As String
        ' S1 opens Z1 and Z2 and S2 opens only Z2, per Pairs; extra pairs come last and overwrite
        ' the same cell, e.g. Plan("C10", "0") sets Keller's count to 0.
        Return Book({"B9", "Eingang", "C9", "2", "F9", "Profil", "G9", "Sys", "H9", "30/30", "I9", "rot", "J9", "Z1", "K9", "X",
                     "B10", "Keller", "C10", "1", "J10", "Z2", "K10", "X", "L10", "x",
                     "K8", "S1", "K7", "Haupt", "K6", "3", "K2", "Ja", "L8", "S2", "L7", "Neben", "L6", "1"}.Concat(extra).ToArray)
    End Function

    <Fact>
    Public Sub Neuimport_replaces_the_system_and_the_lists_follow()
        Dim path = Plan()
        Dim msgs As List(Of String) = Nothing
        ' Yes confirms the delete question and OK closes the success message; both texts come back
        ' in msgs.
        Using host = Run(Sub(f) msgs = Import(f, "cmdImport", path, "LinkLabel1", DialogResult.Yes, DialogResult.OK))
            Assert.Equal({"Wollen Sie wirklich einen Neuimport dürchführen?" & vbCrLf & "Alle bereits vorhandenen Daten dieser Anlage werden gelöscht!", "Import war erfolgreich."}, msgs)
            ' ALT is gone because the Neuimport replaced all of system 1's cylinders.
            Assert.Equal({"Z1|Eingang|2", "Z2|Keller|1"}, Cylinders())
            Assert.Equal({"S1|Haupt|3", "S2|Neben|1"}, Keys())
            Assert.Equal({"Z1|S1", "Z2|S1", "Z2|S2"}, Pairs())
            ' The main window's cylinder grid already shows the two new rows, so the lists are
            ' reloaded after the import.
            Assert.Equal(2, Ui.Find(Of DataGridView)(host.Main, "dgZylinder").Rows.Count)
            ' The progress window stays open after the import; Dispose closes it.
            Assert.Contains(Application.OpenForms.Cast(Of Form), Function(x) TypeOf x Is FProgress)
        End Using
    End Sub

    <Fact>
    Public Sub Neuimport_checks_file_answer_and_zero_counts()
        Dim msgs As New List(Of String)
        ' No file, no sheet, a "No" to the question, then zero counts: key S2 "Keine" (skipped), cylinder Z2 "Nein" (skipped).
        Dim path = Plan("C10", "0", "L6", "0")
        Dim afterAlle As String() = Nothing
        Run(Sub(f)
                ' No file has been chosen yet, so this click ends with the file message.
                msgs.AddRange(Answer(Sub() Link(f, "LinkLabel1"), DialogResult.Yes, DialogResult.OK))
                Choose(f, "cmdImport", path)
                ' With no sheet selected, the next click ends with the sheet message instead.
                Ui.Find(Of ComboBox)(f, "cbExcelImport").SelectedIndex = -1
                msgs.AddRange(Answer(Sub() Link(f, "LinkLabel1"), DialogResult.Yes, DialogResult.OK))
                ' No to the delete question ends the import without a further message and without
                ' changing data.
                msgs.AddRange(Import(f, "cmdImport", path, "LinkLabel1", DialogResult.No))
                ' Zero counts are asked per item: Keine skips key S2 and Nein skips cylinder Z2,
                ' leaving only Z1 and S1, as the next line records.
                msgs.AddRange(Answer(Sub() Link(f, "LinkLabel1"), DialogResult.Yes, Ask("cmdKeine"), Ask("cmdNein"), DialogResult.OK))
                msgs.Add(String.Join(";", Cylinders().Concat(Keys())))
                ' "Alle" sets this and every later zero count to 1.
                msgs.AddRange(Import(f, "cmdImport", Plan("C10", "0"), "LinkLabel1", DialogResult.Yes, Ask("cmdAlle"), DialogResult.OK))
                afterAlle = Cylinders()
                ' A lost count above the count stops the import.
                msgs.AddRange(Import(f, "cmdImport", Plan("L4", "2"), "LinkLabel1", DialogResult.Yes, DialogResult.OK))
            End Sub).Dispose()
        ' With the Wollen questions filtered out, the outcomes remain in order: no file, no sheet,
        ' first success, table snapshot, success after Alle, lost-count error.
        Assert.Equal({"Bitte wählen sie ein File aus!", "Bitte wählen Sie ein Arbeitsblatt aus!", "Import war erfolgreich.", "Z1|Eingang|2;S1|Haupt|3", "Import war erfolgreich.",
                      "Anzahl der Verlorenen kann nicht größer als deren Anzahl sein('S2')!"}, msgs.Where(Function(m) Not m.StartsWith("Wollen")))
        ' After Alle, Keller's count 0 was stored as 1.
        Assert.Equal({"Z1|Eingang|2", "Z2|Keller|1"}, afterAlle)
        ' the stopped import is rolled back: the system keeps what the import before it wrote
        Assert.Equal(afterAlle, Cylinders())
    End Sub

    <Fact>
    Public Sub A_system_without_maker_opens_no_import()
        ' With a maker id of 0, cmdImpExp shows a message and opens no dialog.
        DbFixture.Exec("update t_schlm_anlage set hersteller_id = 0")
        Using ui As New Ui(), host = Ui.OpenMain()
            Ui.Find(Of ComboBox)(host.Main, "cbSchliessanlage").SelectedValue = 1
            Ui.Find(Of Button)(host.Main, "cmdImpExp").PerformClick()
            Assert.Equal({"Der Schließanlage ist kein Hersteller zugewiesen!"}, ui.Messages)
            ' The refusal must leave no SMImpExp open.
            Assert.False(Application.OpenForms.OfType(Of SMImpExp).Any)
        End Using
    End Sub

    <Fact>
    Public Sub Update_changes_adds_and_unassigns()
        DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl, schl_verlust, schl_defekt) values (1, 'S1', 'Alt', 1, 0, 0)")
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl) values (1, 'Z1', 'Alt', 1)")
        ' An older key S1 and cylinder Z1 with old names and counts, plus a Z1–S2 assignment that
        ' the plan does not have.
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, zylinder_nr, schluessel_nr) values (1, 'Z1', 'S2')")
        Dim path = Plan()
        Dim msgs As List(Of String) = Nothing
        ' LinkLabel2 is the Update link, while LinkLabel1 starts the Neuimport.
        Run(Sub(f) msgs = Import(f, "cmdImport", path, "LinkLabel2", DialogResult.Yes, DialogResult.OK)).Dispose()
        Assert.Equal("Import war erfolgreich.", msgs.Last)
        ' Update keeps ALT, overwrites Z1's name and count from the plan and adds Z2.
        Assert.Equal({"ALT|Alt|1", "Z1|Eingang|2", "Z2|Keller|1"}, Cylinders())
        Assert.Equal({"S1|Haupt|3", "S2|Neben|1"}, Keys())
        ' The old Z1–S2 assignment is gone, and only the plan's crossings remain.
        Assert.Equal({"Z1|S1", "Z2|S1", "Z2|S2"}, Pairs())
    End Sub

    <Fact>
    Public Sub Export_writes_the_plan_into_the_template()
        ' ALT is removed so Z1 is the only cylinder and lands in row 9 of the template.
        DbFixture.Exec("delete from t_schlm_zylinder")
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl) values (1, 'Z1', 'Eingang', 2)")
        ' a key as the imports insert it: no loss or defect count given
        DbFixture.Exec("insert into t_schlm_schluessel (anlagen_id, schluessel_nr, schl_name, schl_anzahl) values (1, 'S1', 'Haupt', 3)")
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, zylinder_nr, schluessel_nr) values (1, 'Z1', 'S1')")
        ' the same key number issued in another system is not counted here
        DbFixture.Exec("insert into t_schlm_zuweisung_personal (anlagen_id, schluessel_nr, personal_id, datum) values (2, 'S1', '0001001', '01-02-2026'), (2, 'S1', '0001002', '01-02-2026')")
        Dim msgs As List(Of String) = Nothing
        ' llexport starts the export; OK closes its message.
        Run(Sub(f) msgs = Answer(Sub() Link(f, "llexport"), DialogResult.OK)).Dispose()
        Assert.Equal({"Export wurde durchgeführt."}, msgs)
        ' The exported workbook appears as a window titled "Microsoft Excel…" that holds a grid;
        ' the last such window belongs to this test.
        Dim excel = Application.OpenForms.Cast(Of Form).Last(Function(x) x.Text.StartsWith("Microsoft Excel"))
        ' Reads that grid with 1-based row and column, like a worksheet address.
        Dim cell = Function(r As Integer, c As Integer) CStr(CType(excel.Controls(0), DataGridView).Rows(r - 1).Cells(c - 1).Value)
        ' D3 holds the system name, D6 the maker and supplier on two lines, and G2 the system
        ' number.
        Assert.Equal({"Anlage Nord - ", "Hersteller AG" & vbNewLine & "Lieferant KG", "N1"}, {cell(3, 4), cell(6, 4), cell(2, 7)})
        Assert.Equal({"Z1", "Eingang", "2"}, {cell(9, 10), cell(9, 2), cell(9, 3)})
        ' The missing loss count is written as 0 in row 4, and the two issues of S1 in system 2
        ' leave row 5 at the full count of 3.
        Assert.Equal({"S1", "Haupt", "3", "3", "0", "X"}, {cell(8, 11), cell(7, 11), cell(6, 11), cell(5, 11), cell(4, 11), cell(9, 11)})
        ' Closed here already; Dispose closes any that remain.
        excel.Close()
    End Sub

    ''' <summary>KABA sheet: cylinders from row 9 (B name, C count, G number), keys from column H (row 8 number, 5 name, 4 count).</summary>
    Private Shared Function Kaba(ParamArray extra As String()) As String()
        ' A1 marks the sheet as KABA; it uses the same two cylinders and two keys as Plan, with
        ' the number in G and the keys from H.
        Return {"A1", "KABA", "B9", "Eingang", "C9", "2", "G9", "Z1", "H9", "X", "B10", "Keller", "C10", "1", "G10", "Z2", "H10", "X", "I10", "x",
                "H8", "S1", "H5", "Haupt", "H4", "3", "I8", "S2", "I5", "Neben", "I4", "1"}.Concat(extra).ToArray
    End Function

    <Fact>
    Public Sub Kaba_imports_the_checked_sheets_with_numbered_duplicates()
        ' Sheet 1 adds Lager with the number Z1XYZ9, and sheet 2 repeats both Z1 and S1.
        Dim path = Book(Kaba("B11", "Lager", "C11", "1", "G11", "Z1XYZ9"), {"B9", "Nachbau", "C9", "1", "G9", "Z1", "H9", "X", "H8", "S1", "H5", "Haupt", "H4", "3"})
        Dim msgs As List(Of String) = Nothing, log As String = Nothing
        Run(Sub(f)
                Choose(f, "cmdKabaImport", path)
                ' Checking item 1 adds the second sheet to the import.
                Ui.Find(Of CheckedListBox)(f, "CheckedListBox1").SetItemChecked(1, True)
                ' With this box on, the repeated Z1 of the second sheet is stored as Z1___1.
                Ui.Find(Of CheckBox)(f, "chkDoppelteZylinder").Checked = True
                msgs = Answer(Sub() Link(f, "llbKabaImport"), DialogResult.Yes, DialogResult.OK)
                log = Progress()
            End Sub).Dispose()
        Assert.Equal("Import war erfolgreich.", msgs.Last)
        ' The repeated S1 of sheet 2 is only written to the log; no question is asked for it.
        Assert.Contains("Schlüssel bereits vorhanden S1", log)
        Assert.Equal({"Z1|Eingang|2", "Z1___1|Nachbau|1", "Z1XYZ9|Lager|1", "Z2|Keller|1"}, Cylinders())
        Assert.Equal({"S1|Haupt|3", "S2|Neben|1"}, Keys())
        ' Sorted again by ordinal comparison, so the position of Z1___1 does not depend on the
        ' database's collation.
        Assert.Equal({"Z1___1|S1", "Z1|S1", "Z2|S1", "Z2|S2"}, Pairs().OrderBy(Function(x) x, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub Kaba_keeps_zero_counts_with_Keine_and_rolls_back_on_error()
        ' zero sets both cylinder counts to 0; broken has a second, empty sheet that ends the
        ' import with an error.
        Dim zero = Book(Kaba("C9", "0", "C10", "0"))
        Dim broken = Book(Kaba(), {})
        Dim msgs As New List(Of String), afterKeine As String() = Nothing
        Run(Sub(f)
                ' A single Keine answer keeps both cylinders at 0, and no crossings are stored for
                ' them, as afterKeine shows.
                msgs.AddRange(Import(f, "cmdKabaImport", zero, "llbKabaImport", DialogResult.Yes, Ask("cmdKeine"), DialogResult.OK))
                afterKeine = Cylinders().Concat(Pairs()).ToArray
                Choose(f, "cmdKabaImport", broken)
                Ui.Find(Of CheckedListBox)(f, "CheckedListBox1").SetItemChecked(1, True)
                msgs.AddRange(Answer(Sub() Link(f, "llbKabaImport"), DialogResult.Yes, DialogResult.OK))
            End Sub).Dispose()
        Assert.Equal({"Z1|Eingang|0", "Z2|Keller|0"}, afterKeine)
        ' Index 1 is the success message; index 0 is the start question.
        Assert.Equal("Import war erfolgreich.", msgs(1))
        Assert.StartsWith("Fehler beim Schließplanimport", msgs.Last)
        ' The failed import of broken was rolled back to the state after Keine.
        Assert.Equal(afterKeine, Cylinders())
        ' a key answered Yes on the first row keeps that count for the crossings of later rows
        Dim afterJa As String() = Nothing
        Run(Sub(f)
                ' S2's count is 0; after Ja, the expected keys and pairs show S2 with count 1 and
                ' its crossing Z2–S2 still stored.
                Import(f, "cmdKabaImport", Book(Kaba("I4", "0")), "llbKabaImport", DialogResult.Yes, Ask("cmdJa"), DialogResult.OK)
                afterJa = Keys().Concat(Pairs()).ToArray
            End Sub).Dispose()
        Assert.Equal({"S1|Haupt|3", "S2|Neben|1", "Z1|S1", "Z2|S1", "Z2|S2"}, afterJa)
    End Sub

    <Fact>
    Public Sub Evva_imports_cylinders_own_keys_and_rolls_back_on_special_characters()
        ' EVVA layout: cylinder rows start at 6 (E number, D name, F count), and key columns start
        ' at I (row 4 number, 3 count, 2 name).
        Dim cells = {"E6", "Z1", "D6", "Eingang", "F6", "2", "I6", "X", "E7", "Z2", "D7", "Keller", "F7", "1", "A7", "1", "J7", "X",
                     "I4", "S1", "I3", "2", "I2", "Haupt", "J4", "S2", "J3", "1", "J2", "Neben"}
        ' bad differs from good only by an apostrophe in Keller's name.
        Dim good = Book(cells), bad = Book(cells.Concat({"D7", "Kel'ler"}).ToArray)
        Dim msgs As New List(Of String), imported As String() = Nothing
        Run(Sub(f)
                msgs.AddRange(Import(f, "cmdEVVAImport", good, "llbEvvaImport", DialogResult.Yes, DialogResult.OK))
                imported = Cylinders().Concat(Keys()).Concat(Pairs()).ToArray
                ' ALT is put back so the rollback of the next import can be checked against it.
                DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_name, zyl_anzahl) values (1, 'ALT', 'Alt', 1)")
                msgs.AddRange(Import(f, "cmdEVVAImport", bad, "llbEvvaImport", DialogResult.Yes, DialogResult.OK))
            End Sub).Dispose()
        ' The import also stores Z2 as a key with a pair Z2|Z2, next to Z1–S1 and Z2–S2.
        Assert.Equal({"Z1|Eingang|2", "Z2|Keller|1", "S1|Haupt|2", "S2|Neben|1", "Z2|Keller|1", "Z1|S1", "Z2|S2", "Z2|Z2"}, imported)
        Assert.Equal({"Import war erfolgreich.", "Zylindername darf keine Sonderzeichen beinhalten!"}, msgs.Where(Function(m) Not m.StartsWith("Wollen")))
        ' ALT is kept and Keller keeps its name, so the rejected import changed nothing.
        Assert.Equal({"ALT|Alt|1", "Z1|Eingang|2", "Z2|Keller|1"}, Cylinders())
    End Sub

    <Fact>
    Public Sub Schachmayer_imports_the_plan_sheets()
        Dim path = Book({"A1", "Schachmayer", "D6", "Z1", "F6", "Eingang", "E6", "2", "H6", "X", "D7", "Z2", "F7", "Keller", "E7", "1",
                         "D8", "Z3", "F8", "Tor", "E8", "1", "I8", "X", "H3", "S1", "H2", "2", "H1", "Haupt", "I3", "S2", "I2", "1", "I1", "Neben"})
        Dim msgs As List(Of String) = Nothing, stopped As List(Of String) = Nothing
        Run(Sub(f)
                msgs = Import(f, "cmdSchachmayer", path, "lbSchachmayer", DialogResult.Yes, DialogResult.OK)
                ' a second plan stops at a name with an apostrophe on its second row and is rolled back
                stopped = Import(f, "cmdSchachmayer", Book({"A1", "Schachmayer", "D6", "Z5", "F6", "Neu", "E6", "1", "D7", "Z6", "F7", "Kel'ler", "E7", "1"}), "lbSchachmayer", DialogResult.Yes, DialogResult.OK, DialogResult.OK)
            End Sub).Dispose()
        Assert.Equal("Import war erfolgreich.", msgs.Last)
        ' The second plan's failure is the last message; its first row Z5 is not kept either.
        Assert.Equal("Abbruch aufgrund von Sonderzeichen im Zylindernamen oder in der Zylindernummer", stopped.Last)
        Assert.Equal({"Z1|Eingang|2", "Z2|Keller|1", "Z3|Tor|1"}, Cylinders())
        Assert.Equal({"S1|Haupt|2", "S2|Neben|1"}, Keys())
        ' Only the X cells at H6 and I8 become pairs.
        Assert.Equal({"Z1|S1", "Z3|S2"}, Pairs())
    End Sub

    <Fact>
    Public Sub Freier_import_reads_the_columns_chosen_or_stops()
        ' row 11 repeats Z1, which is only reported while duplicates are not numbered
        Dim path = Book(Kaba("B11", "Doppelt", "C11", "1", "G11", "Z1"))
        Dim msgs As New List(Of String), afterAbort As String() = Nothing
        Run(Sub(f)
                Choose(f, "cmdFreierImport", path)
                ' Cancelling the column dialog stops before any change, so only ALT is present.
                msgs.AddRange(Answer(Sub() Link(f, "lbFreierImport"), DialogResult.Yes, Ui.Dlg(Of FImpStartrowStartcol)(Sub(d) Ui.Find(Of Button)(d, "cmdAbbrechen").PerformClick())))
                afterAbort = Cylinders()
                Ui.Find(Of CheckBox)(f, "chkDoppelteZylinder").Checked = False
                msgs.AddRange(Answer(Sub() Link(f, "lbFreierImport"), DialogResult.Yes, Ui.Dlg(Of FImpStartrowStartcol)(Sub(d)
                                                                                                                         ' G is the KABA sheet's cylinder-number column, so
                                                                                                                         ' the chosen column matches Kaba's layout.
                                                                                                                         Ui.Find(Of ComboBox)(d, "cmbZylindernr").Text = "G"
                                                                                                                         Ui.Find(Of Button)(d, "cmdWeiter").PerformClick()
                                                                                                                     End Sub), DialogResult.OK))
                ' a key name with an apostrophe stops the next import, which is rolled back
                msgs.AddRange(Import(f, "cmdFreierImport", Book(Kaba("I5", "Ne'ben")), "lbFreierImport", DialogResult.Yes, Ui.Dlg(Of FImpStartrowStartcol)(Sub(d)
                                                                                                                                                              Ui.Find(Of ComboBox)(d, "cmbZylindernr").Text = "G"
                                                                                                                                                              Ui.Find(Of Button)(d, "cmdWeiter").PerformClick()
                                                                                                                                                          End Sub), DialogResult.OK))
            End Sub).Dispose()
        Assert.Equal({"ALT|Alt|1"}, afterAbort)
        Assert.Equal({"Import war erfolgreich.", "Schlüsselname darf keine Sonderzeichen beinhalten!"}, msgs.Where(Function(m) Not m.StartsWith("Wollen")))
        ' The second run replaced ALT, and the duplicate Z1 in row 11 did not add a cylinder.
        Assert.Equal({"Z1|Eingang|2", "Z2|Keller|1"}, Cylinders())
        Assert.Equal({"S1|Haupt|3", "S2|Neben|1"}, Keys())
        Assert.Equal({"Z1|S1", "Z2|S1", "Z2|S2"}, Pairs())
    End Sub

    <Fact>
    Public Sub Lansafen_alleno_assigns_cylinders_to_doors_once_per_click()
        ' Doors T1 and T2 with the door numbers 1.01 and 1.02 under gewerk_id 47, which the
        ' workbook's D column refers to.
        DbFixture.Exec("insert into t_items_area (rkv_id, gewerk_id, attributes) values ('T1', 47, 'TUERNUMMER:1.01'), ('T2', 47, 'TUERNUMMER:1.02')")
        ' Under Mono the fixed path C:\temp\KABA_AlleZylinder.xls names a file of that very name in the current folder,
        ' but with MONO_IOMAP (.ci/run) the file is opened as C:/temp/KABA_AlleZylinder.xls there: the test puts it in both.
        Dim sh = Sub(cmd As String) Process.Start(New ProcessStartInfo("bash", "-c """ & cmd & """") With {.UseShellExecute = False, .WorkingDirectory = Environment.CurrentDirectory}).WaitForExit()
        Dim msgs As New List(Of String)
        ' Run with an empty action only opens and closes the dialog, which leaves the main window
        ' for the menu item.
        Using host = Run(Sub(f) Return)
            ' The menu item is a non-public property of the main window, so it is read by
            ' reflection.
            Dim item = CType(host.Main.GetType.GetProperty("SchlüsselimportZuweisungZylinderTürIKValsazaToolStripMenuItem", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(host.Main), ToolStripMenuItem)
            Assert.Equal("Schlüsselimport Zuweisung Zylinder-Tür LANSAFEN-alleno", item.Text)
            ' The first click finds no file at the fixed path, so the missing-file message follows
            ' the start question.
            msgs.AddRange(Answer(Sub() item.PerformClick(), DialogResult.Yes, DialogResult.OK))
            ' Rows 9 and 10 both name Z1, for doors 1.01 and 1.02; the door 9.99 in row 11 matches
            ' no door.
            Dim made = Book({"D9", "1.01", "E9", "Haupt", "G9", "Z1", "D10", "1.02", "E10", "Neben", "G10", "Z1", "D11", "9.99", "E11", "Keller", "G11", "Z5"})
            sh("mkdir -p C:/temp && cp '" & made & "' 'C:\temp\KABA_AlleZylinder.xls' && cp '" & made & "' C:/temp/KABA_AlleZylinder.xls")
            ' No to the start question imports nothing.
            msgs.AddRange(Answer(Sub() item.PerformClick(), DialogResult.No))
            ' Yes imports once; the assertion below shows the second Z1 stored as Z1___1 on T2,
            ' and Z5 without a matching door is left out.
            msgs.AddRange(Answer(Sub() item.PerformClick(), DialogResult.Yes))
        End Using
        ' Removes both copies and the C: folder that were made above.
        sh("rm -rf 'C:\temp\KABA_AlleZylinder.xls' C:")
        Assert.Equal({"Datenimport starten", "Importfile nicht vorhanden" & vbNewLine & "C:\temp\KABA_AlleZylinder.xls", "Datenimport starten", "Datenimport starten"}, msgs)
        ' Ordered by id: two rows from the single Yes click, none from the other clicks.
        Assert.Equal({"Z1|T1|1", "Z1___1|T2|1"}, Rows("select zylinder_nr, tuer_id, anlagen_id from t_schlm_zuweisung_tuer_sonst order by id"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList first, because closing a form changes Application.OpenForms during the loop.
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is FProgress OrElse x.Text.StartsWith("Microsoft Excel")).ToList
            f.Close()
        Next
        For Each p In m_files
            ' Deletes every workbook that Book wrote for this instance.
            File.Delete(p)
        Next
    End Sub
End Class
