Imports GarlaRen
Imports Secure.Interface

''' <summary>DBLayer's shared calls against the database: the system combo, history rows, the cylinder list's SQL.</summary>
<Collection("ui")>
Public Class DatabaseTests
    ''' <summary>
    ''' Shared data source that DbFixture opens once; every step of this test reads and writes
    ''' through it.
    ''' </summary>
    Private ReadOnly Ds As TORTERIO.XMLStructure.TORTERIODataSource = DbFixture.Ds

    Public Sub New()
        ' Each test starts from emptied tables and the de-DE culture, and the history assertion
        ' below expects day-month-year text under that culture.
        DbFixture.Clear()
    End Sub

    <Fact>
    Public Sub DBLayer_round_trip()
        ' Three systems on one property: an active one, an inactive one and an active one with an
        ' empty number.
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, inaktiv) values (1, 'Nord', 'N1', '100001', false), (2, 'Alt', 'A1', '100001', true), (3, 'Ohne Nr', '', '100001', false)")
        Dim cb = DBLayer.GetComboSA(Ds, New ComboBox, "", New DRARALIOSecurityPolicy(100, True, True), SmMain.ProvidedName, "", False)
        ' Only the active system with a number is kept, shown as its name followed by " - ".
        Assert.Equal({"Nord - "}, CType(cb.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(x) x("name").ToString))
        DBLayer.InsertHistorie("0001001", "admin", Ds, "S1", "1", "Übergabe", New Date(2026, 3, 5), True, 7, "", "Anm.", "Anmerkung")
        Dim h = Ds.GetFirstRow("select * from t_schlm_historie")
        Assert.Equal({"S1", "0001001", "05-03-2026", "Übergabe", "True"}, {h("schluessel_nr"), h("pnr"), h("datum"), h("art"), h("ueb_bestaet")}.Select(Function(x) x.ToString))
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_anzahl) values (1, 'Z1', 3)")
        ' One cylinder number with a count of 3, two keys on it and one door, so the list must
        ' report 2 free cylinders and 2 assigned keys.
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, schluessel_nr, zylinder_nr) values (1, 'S1', 'Z1'), (1, 'S2', 'Z1')")
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', 'T1')")
        ' Set before the SQL is built and reset in Finally, so other tests in the collection
        ' always see it off.
        SmMain.ShowAssignsChecked = True
        Try
            Dim z = Ds.GetFirstRow(DBLayer.GetsqlSMZylinderliste(), Ds.GetNewParameter("@anlagenId", 1))
            Assert.Equal({"2", "2", "S1,S2,", "Dokumente (0)"}, {z("freie_zylinder"), z("count_zugewiesen"), z("zugewieseneSchluessel"), z("dokumente")}.Select(Function(x) x.ToString))
        Finally
            SmMain.ShowAssignsChecked = False
        End Try
    End Sub
End Class
