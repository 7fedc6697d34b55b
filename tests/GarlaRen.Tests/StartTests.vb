Imports DRARALIOSecure
Imports Secure.Interface
Imports GarlaRen

''' <summary>SM-01, SM-02, SM-07..SM-10, SM-23: SmMain opens on the start program's host with its lists.</summary>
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
        Using ui As New Ui(), host = Ui.OpenMain()
            Dim main = host.Main
            Dim cb = Ui.Find(Of ComboBox)(main, "cbSchliessanlage")
            cb.SelectedValue = 1
            Ui.Pump()
            Assert.Equal({"Z1", "Z2"}, Cells(Ui.Find(Of DataGridView)(main, "dgZylinder"), "zylinder_nr").OrderBy(Function(x) x))
            Assert.Equal({"S1"}, Cells(Ui.Find(Of DataGridView)(main, "dgSchluessel"), "schluessel_nr"))
            Assert.Equal({"Müller, Hans"}, Cells(Ui.Find(Of DataGridView)(main, "dgPersonal"), "ident"))
            Assert.Equal("Anzahl: 2", Ui.Find(Of Label)(main, "lbFilterZylinder").Text)
            Assert.Equal(2, CType(cb.DataSource, DataTable).Rows.Count)

            cb.SelectedValue = 2
            Ui.Pump()
            Assert.Equal({"Z9"}, Cells(Ui.Find(Of DataGridView)(main, "dgZylinder"), "zylinder_nr"))
            Assert.Equal({"S7"}, Cells(Ui.Find(Of DataGridView)(main, "dgSchluessel"), "schluessel_nr"))
            Assert.Equal({"Schmidt, Eva"}, Cells(Ui.Find(Of DataGridView)(main, "dgPersonal"), "ident"))

            Ui.Find(Of CheckBox)(main, "chkShowinaktive").Checked = True
            Ui.Pump()
            Assert.Equal(3, CType(cb.DataSource, DataTable).Rows.Count)
            Assert.Empty(ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Level_above_100_hides_the_administration()
        DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(300, True, True)
        Using ui As New Ui(), host = Ui.OpenMain()
            Assert.False(Ui.Find(Of CheckBox)(host.Main, "chkShowinaktive").Visible)
            Assert.False(Ui.Find(Of Button)(host.Main, "bSchlSuche").Visible)
            Assert.True(Ui.Find(Of Button)(host.Main, "cmdAusgabe").Visible)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DRARALIOSecurityProvider.DefaultPolicy = New DRARALIOSecurityPolicy(100, True, True)
    End Sub
End Class
