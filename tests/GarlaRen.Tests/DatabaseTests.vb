Imports GarlaRen
Imports Secure.Interface

''' <summary>The database stand-in: the T-SQL the plug-in sends, as PostgreSQL runs it (rewrite and SQL layer).</summary>
<Collection("ui")>
Public Class DatabaseTests
    Private ReadOnly Ds As TORTERIO.XMLStructure.TORTERIODataSource = DbFixture.Ds

    Public Sub New()
        DbFixture.Clear()
    End Sub

    <Fact>
    Public Sub Rewritten_forms_run_as_on_SQL_Server()
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, schluessel_nr, zylinder_nr) values (1, 'S1', 'Z1'), (1, 'S2', 'Z1')")
        Dim r = Ds.GetFirstRow("select convert(varchar(10), convert(datetime, '05.03.2026', 103), 104) as d, convert(int, '42') + 1 as n, 'x' as 'Alias'," &
            " (select schluessel_nr + ',' as [text()] from t_schlm_zuweisung_zylinder where zylinder_nr = 'Z1' FOR XML path('')) as liste")
        Assert.Equal("05.03.2026", r("d"))
        Assert.Equal(43, CInt(r("n")))
        Assert.Equal("x", r("Alias"))
        Assert.Equal("S1,S2,", r("liste"))
        Dim dt = Ds.RunQuery("declare @t as table (nr nvarchar(10))" & vbCrLf & "insert into @t" & vbCrLf & "select schluessel_nr from t_schlm_zuweisung_zylinder" & vbCrLf & "select count(*) as n from @t")
        Assert.Equal(2, CInt(dt.Rows(0)("n")))
    End Sub

    <Fact>
    Public Sub TSql_functions_operators_and_case_insensitive_text()
        Dim r = Ds.GetFirstRow("select isnull(null, 'a') as i, len('ab  ') as l, charindex('B', 'abc') as c, isnumeric('12') as n1, isnumeric('1x') as n2, 'a' + 'b' as plus, getdate() as jetzt")
        Assert.Equal({"a", "2", "2", "1", "0", "ab"}, {r("i"), r("l"), r("c"), r("n1"), r("n2"), r("plus")}.Select(Function(x) x.ToString))
        Assert.IsType(Of DateTime)(r("jetzt"))
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr) values (1, 'Anlage Nord', 'N1')")
        Ds.ExcecuteNonQuery("update t_schlm_anlage set inaktiv = 1")
        Assert.Equal(1, CInt(Ds.GetValue("select count(*) from t_schlm_anlage where inaktiv = 1 and name = 'ANLAGE NORD' and name like '%nord'")))
        Using cmd = Ds.Connection.CreateCommand()
            cmd.CommandText = "select count(*) from t_schlm_anlage where nr = 'n1'"
            Assert.Equal(1L, Convert.ToInt64(cmd.ExecuteScalar()))
        End Using
        Assert.Equal(1, Ds.ExcecuteNonQuery("update t_schlm_anlage set hersteller_id = @h where id = @id", Ds.GetNewParameter("h", ""), Ds.GetNewParameter("@id", "1")))
        Assert.Equal(0, CInt(Ds.GetValue("select hersteller_id from t_schlm_anlage")))
        Assert.Null(Ds.GetValue("select id from t_schlm_anlage where id = 99"))
        Assert.Null(Ds.GetFirstRow("select id from t_schlm_anlage where id = 99"))
    End Sub

    <Fact>
    Public Sub Transactions_take_in_every_call_and_roll_back()
        Ds.BeginTransaction()
        DbFixture.Exec("insert into t_schlm_lookup (type, short) values ('x', 'a')")
        Ds.CloseConnection()
        Using cmd = Ds.Connection.CreateCommand()
            cmd.CommandText = "insert into t_schlm_lookup (type, short) values ('x', 'b')"
            cmd.ExecuteNonQuery()
        End Using
        Assert.Equal(2, CInt(DbFixture.Value("select count(*) from t_schlm_lookup")))
        Ds.RollbackTransaction()
        Assert.Equal(0, CInt(DbFixture.Value("select count(*) from t_schlm_lookup")))
    End Sub

    <Fact>
    Public Sub DBLayer_round_trip()
        DbFixture.Exec("insert into t_schlm_anlage (id, name, nr, lieg_id, inaktiv) values (1, 'Nord', 'N1', '100001', false), (2, 'Alt', 'A1', '100001', true), (3, 'Ohne Nr', '', '100001', false)")
        Dim cb = DBLayer.GetComboSA(Ds, New ComboBox, "", New DRARALIOSecurityPolicy(100, True, True), SmMain.ProvidedName, "", False)
        Assert.Equal({"Nord - "}, CType(cb.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(x) x("name").ToString))
        DBLayer.InsertHistorie("0001001", "admin", Ds, "S1", "1", "Übergabe", New Date(2026, 3, 5), True, 7, "", "Anm.", "Anmerkung")
        Dim h = Ds.GetFirstRow("select * from t_schlm_historie")
        Assert.Equal({"S1", "0001001", "05-03-2026", "Übergabe", "True"}, {h("schluessel_nr"), h("pnr"), h("datum"), h("art"), h("ueb_bestaet")}.Select(Function(x) x.ToString))
        DbFixture.Exec("insert into t_schlm_zylinder (anlagen_id, zylinder_nr, zyl_anzahl) values (1, 'Z1', 3)")
        DbFixture.Exec("insert into t_schlm_zuweisung_zylinder (anlagen_id, schluessel_nr, zylinder_nr) values (1, 'S1', 'Z1'), (1, 'S2', 'Z1')")
        DbFixture.Exec("insert into t_schlm_zuweisung_tuer_sonst (anlagen_id, zylinder_nr, tuer_id) values (1, 'Z1', 'T1')")
        SmMain.ShowAssignsChecked = True
        Try
            Dim z = Ds.GetFirstRow(DBLayer.GetsqlSMZylinderliste(), Ds.GetNewParameter("@anlagenId", 1))
            Assert.Equal({"2", "2", "S1,S2,", "Dokumente (0)"}, {z("freie_zylinder"), z("count_zugewiesen"), z("zugewieseneSchluessel"), z("dokumente")}.Select(Function(x) x.ToString))
        Finally
            SmMain.ShowAssignsChecked = False
        End Try
    End Sub
End Class
