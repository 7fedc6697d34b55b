Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports Secure.Interface
Imports System.Data.Common
Imports System.Data.SqlTypes
Imports DRARALIOSecure.DRARALIOSecurityProvider
Imports DRARALIOSecure

''' <summary>
''' Shared data-access helpers for key systems: each method builds SQL text, runs it through the
''' TORTERIODataSource it is given (RunQuery, ExcecuteNonQuery, GetValue, or an InsertUpateManager
''' for inserts and updates), and returns a DataTable, DataRow, scalar or flag. The class keeps no
''' state of its own. History rows written by InsertHistorieErweitert carry aktion/aktion2 texts,
''' and WelcheSchluesselSindGueltig and WelcheZylinderSindGueltig later count exactly those texts to
''' decide what was valid at a given moment. Methods with a Try report failures through
''' LogHandler.ShowError or a MsgBox and return Nothing or False. Methods without one let exceptions
''' reach the caller.
''' </summary>
Public Class DBLayer

    ''' <summary>
    ''' Returns one table of doors, windows, furniture and gewerk-4001 items for the given floors
    ''' and item ids, with the door-sign number of the inner and outer room added. geschossids and
    ''' tuerids are pasted straight into SQL IN lists, so the caller must pass comma-separated SQL
    ''' literals such as 'a','b'.
    ''' </summary>
    Public Shared Function SelectInnenAussen(ds As TORTERIODataSource, anlid As Integer, tuerids As String, geschossids As String, selectAllDoors As Boolean) As DataTable

        Try
            ' A room belongs to a floor when the first 14 characters of its rkv_id equal one of
            ' the passed floor ids. The same prefix rule filters every branch of the union below.
            Dim RAUM As DataTable = ds.RunQuery("SELECT * FROM QRR_RAUM WHERE left(rkv_id,14) in (" + geschossids + ")")

            ' Lookup of room rows by RKV_ID. If the query returns an id twice, the first row wins,
            ' because later duplicates are skipped rather than overwriting it.
            Dim RAUM_Dict As New Dictionary(Of String, DataRow)

            For Each row As DataRow In RAUM.Rows
                If Not RAUM_Dict.ContainsKey(row.Item("RKV_ID")) Then
                    RAUM_Dict.Add(row.Item("RKV_ID"), row)
                End If
            Next

            Dim SQL As String = ""

            ' Four UNION ALL branches must yield the same columns in the same order: rkv_id,
            ' INNEN, AUSSEN, TUERNUMMER, GEWERK_ID, ZU_RAUM_ID. QRR_TUER rows are tagged '47' and
            ' qrr_fenster rows '46'. The furniture branch takes its gewerk_id from
            ' rkv.t_items_point. The last branch reads ZU_RAUM_ID out of the attributes text of
            ' open (end_date is null) gewerk 4001 items. The last two branches fill INNEN, AUSSEN
            ' and TUERNUMMER with empty strings, so they never find a room below.
            SQL += " select rkv_id,ZU_RAUM_INNEN as INNEN,ZU_RAUM_AUSSEN as AUSSEN,TUERNUMMER,'47' as GEWERK_ID,zu_raum_innen as ZU_RAUM_ID from QRR_TUER " + vbCrLf
            SQL += " where LEFT(rkv_id,14) in (" + geschossids + ") and rkv_id in (" + tuerids + ")" + vbCrLf
            SQL += "union all " + vbCrLf
            SQL += "select rkv_id,ZU_RAUM_INNEN as INNEN,ZU_RAUM_AUSSEN as AUSSEN,'','46' as GEWERK_ID,zu_raum_innen as ZU_RAUM_ID from qrr_fenster" + vbCrLf
            SQL += "where   LEFT(rkv_id,14) in (" + geschossids + ") and rkv_id in (" + tuerids + ")" + vbCrLf
            SQL += "union all" + vbCrLf
            SQL += "Select mv.RKV_id,'','','',convert(nvarchar(100),itemsp.gewerk_id) as GEWERK_ID, ZU_RAUM_ID" + vbCrLf
            SQL += "from QRR_MOEBEL mv" + vbCrLf
            SQL += "inner join rkv.t_items_point as itemsp on mv.id = itemsp.id" + vbCrLf
            SQL += "where  Left(mv.rkv_id, 14) in (" + geschossids + ") And mv.rkv_id in (" + tuerids + ")" + vbCrLf
            ' Nun die Sonstigen genommen
            SQL += "union all" + vbCrLf
            SQL += "select  mv.RKV_id,'','','',convert(nvarchar(100),mv.GEWERK_ID) as GEWERK_ID, ZU_RAUM_ID" + vbCrLf
            SQL += "from (select rkv_id,rkv.getattvalue(attributes,'ZU_RAUM_ID:') as ZU_RAUM_ID,GEWERK_ID from rkv.t_items_point where gewerk_id=4001 and end_date is null) as mv" + vbCrLf
            SQL += "where  Left(rkv_id, 14) in (" + geschossids + ") And rkv_id in (" + tuerids + ")" + vbCrLf
            Dim TuerFensterImGeschoss As DataTable = ds.RunQuery(SQL)

            Dim Moebel_Dict As New Dictionary(Of String, DataRow)

            For Each row As DataRow In TuerFensterImGeschoss.Rows
                If Not Moebel_Dict.ContainsKey(row.Item("RKV_ID")) Then
                    Moebel_Dict.Add(row.Item("RKV_ID"), row)
                End If
            Next

            ' These two columns exist only in memory. They start empty and are filled from
            ' RAUM_Dict in the loop that follows.
            TuerFensterImGeschoss.Columns.Add("innenTRSNR", GetType(System.String))
            TuerFensterImGeschoss.Columns.Add("aussenTRSNR", GetType(System.String))

            For Each row As DataRow In TuerFensterImGeschoss.Rows
                ' ToString turns a DBNull or empty INNEN into "", which is never a room key, so
                ' rows without an inner room keep innenTRSNR empty instead of throwing.
                If RAUM_Dict.ContainsKey(row.Item("INNEN").ToString) Then
                    Dim raumZeile As DataRow = RAUM_Dict.Item(row.Item("INNEN"))
                    row.Item("innenTRSNR") = raumZeile.Item("TUERSNR")
                End If
                If RAUM_Dict.ContainsKey(row.Item("AUSSEN").ToString) Then
                    Dim raumZeile As DataRow = RAUM_Dict.Item(row.Item("AUSSEN"))
                    row.Item("aussenTRSNR") = raumZeile.Item("TUERSNR")
                End If

                ' For doors that have a door number, the returned rkv_id is replaced by that
                ' number. Windows and the other branches carry '' here and keep their real rkv_id.
                If Not row.Item("Tuernummer").ToString = String.Empty Then
                    row.Item("rkv_id") = row.Item("Tuernummer").ToString
                End If
                ' The list is framed by commas so that only whole ids match. Gewerk 127 tests
                ' ",127," and is found. Gewerk 12 tests ",12," and is not found, although a bare
                ' "12" would have matched inside "127". For the listed gewerke the room shown as
                ' inner is the item's own zu_raum_id, which overrides the value looked up above.
                If ",51,63,127,4001,".Contains("," + row.Item("gewerk_id").ToString + ",") Then
                    row.Item("innenTRSNR") = row.Item("zu_raum_id")
                End If
            Next
            ' Sets every row back to Unchanged, so the in-memory edits and added columns do not
            ' show up as pending modifications to whatever consumes the table.
            TuerFensterImGeschoss.AcceptChanges()


            Return TuerFensterImGeschoss


        Catch ex As Exception
            ' Callers receive Nothing after the message box and must check for it before binding.
            MsgBox("Fehler beim Auslesen der InnenAussen IDs" + ex.Message)
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Reads lieg_id for one key system id. If no row exists, Rows(0) throws, the error is logged,
    ''' and Nothing is returned.
    ''' </summary>
    Public Shared Function GetLiegIDBySAID(ByVal ds As TORTERIODataSource, SAID As Integer) As String
        Try
            Dim strSQL As String = "select  lieg_id as liegid  " + _
            " from T_SCHLM_ANLAGE where id=" & (SAID)
            Return ds.RunQuery(strSQL).Rows(0).Item("liegid")
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen " & ex.Message, ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Writes one history entry for a combo box whose value changed. "Bitte wählen" is treated as
    ''' the placeholder for no selection. Clearing a value logs old → "keine Zuweisung", a first
    ''' assignment logs "keine zuweisung" → new, and a real change logs old → new. An unchanged
    ''' value writes nothing.
    ''' </summary>
    Public Shared Sub SpeichernComboWertHistorie(ds As TORTERIODataSource, tNewValue As String, tOldValue As String, SAID As Integer, Aenderungstext As String, m_dr As DataRow, tSpaltenname As String)
        'Changehistorie sichern

        If tNewValue = "Bitte wählen" Then
            ' Wenn die Zuweisung entfernt wurde 
            If tOldValue <> String.Empty Then
                Call DBLayer.InsertHistorie("", "", ds, "", SAID, "", Now, False, 0, tOldValue, "keine Zuweisung", Aenderungstext)
            End If
        Else
            ' Wenn vorher keine Zuweisung ist und jetzt schon 
            If m_dr(tSpaltenname, DataRowVersion.Original).ToString = String.Empty Then

                Call DBLayer.InsertHistorie("", "", ds, "", SAID, "", Now, False, 0, "keine zuweisung", tNewValue, Aenderungstext)
            Else
                ' vorher Zuweisung und jetzt auch =>neue Zuweisung
                If tOldValue <> tNewValue Then
                    Call DBLayer.InsertHistorie("", "", ds, "", SAID, "", Now, False, 0, tOldValue, tNewValue, Aenderungstext)
                End If
                ' Sonst keine Veränderung

            End If
        End If

    End Sub

    ''' <summary>
    ''' Inserts one row into t_schlm_historie through InsertUpateManager. Every parameter is added
    ''' before PerformInsert, and the optional texts default to "". Errors are logged and swallowed,
    ''' so callers such as DelSchluessel cannot tell whether the history row was written.
    ''' </summary>
    Public Shared Sub InsertHistorie(pnr As String, AusAngenommenVon As String, m_datasource As TORTERIODataSource, AktuelleKnr As String, AktuelleSAId As String, art As String, Datum As Date, UebergabeBestaetigung As Boolean, SchluesselAutoid As Integer, Optional Oldvalue As String = "", Optional NewValue As String = "", Optional Aenderungstyp As String = "")
        Try
            Dim m_InsertHistorieAnimation As New InsertUpateManager(m_datasource, "t_schlm_historie")
            m_InsertHistorieAnimation.AddDataParameter("schluessel_nr", AktuelleKnr)
            m_InsertHistorieAnimation.AddDataParameter("pnr", pnr)

            ' datum is stored as text in day-month-year form without a time. CRDAT below receives
            ' the full Now timestamp, so the exact moment is kept only there.
            m_InsertHistorieAnimation.AddDataParameter("datum", Format(Datum, "dd-MM-yyyy"))
            m_InsertHistorieAnimation.AddDataParameter("ueb_pnr_dvernr", AusAngenommenVon)
            ' The Boolean confirmation flag is stored as 1 or 0.
            If UebergabeBestaetigung Then
                m_InsertHistorieAnimation.AddDataParameter("UEB_BESTAET", 1)
            Else
                m_InsertHistorieAnimation.AddDataParameter("UEB_BESTAET", 0)
            End If
            m_InsertHistorieAnimation.AddDataParameter("schluesselAutoid", SchluesselAutoid)
            m_InsertHistorieAnimation.AddDataParameter("art", art)
            m_InsertHistorieAnimation.AddDataParameter("anlagen_id", AktuelleSAId)
            m_InsertHistorieAnimation.AddDataParameter("oldvalue", Oldvalue)
            m_InsertHistorieAnimation.AddDataParameter("newvalue", NewValue)
            m_InsertHistorieAnimation.AddDataParameter("Aenderungstyp", Aenderungstyp)
            m_InsertHistorieAnimation.AddDataParameter("CRUID", CurrentUser.ID)
            m_InsertHistorieAnimation.AddDataParameter("CRDAT", Now)
            m_InsertHistorieAnimation.PerformInsert()

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Eintrag in die Historietabelle " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one row into t_schlm_Historie_Erweitert. The aktion/aktion2 texts written here are
    ''' what the validity checks count later. For example, "Schlüssel"/"Löschen" from DelSchluessel
    ''' is counted there neither as an issue nor as a return.
    ''' </summary>
    Public Shared Sub InsertHistorieErweitert(ds As TORTERIODataSource, SAID As Integer, Aktion As String, Aktion2 As String, Zylindernr As String, Schluesselnr As String, TuerFensterID As String, PNR As String)
        Try
            Dim m_InsertHistorieAnimation As New InsertUpateManager(ds, "t_schlm_Historie_Erweitert")
            m_InsertHistorieAnimation.AddDataParameter("AnlagenID", SAID)
            m_InsertHistorieAnimation.AddDataParameter("Zylindernr", Zylindernr)
            m_InsertHistorieAnimation.AddDataParameter("schluesselnr", Schluesselnr)
            m_InsertHistorieAnimation.AddDataParameter("rkvid", TuerFensterID)
            m_InsertHistorieAnimation.AddDataParameter("pnr", PNR)
            m_InsertHistorieAnimation.AddDataParameter("aktion", Aktion)
            m_InsertHistorieAnimation.AddDataParameter("aktion2", Aktion2)
            m_InsertHistorieAnimation.AddDataParameter("CRUID", CurrentUser.ID)
            m_InsertHistorieAnimation.AddDataParameter("CRDAT", Now)
            m_InsertHistorieAnimation.PerformInsert()
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Eintrag in die Historietabelle(erweitert) " & vbCrLf & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Sets unterschluesselnr on every T_SCHLM_HISTORIE row of this key autoid within the key
    ''' system, not only on the newest row. Single quotes in the sub-key number are doubled so the
    ''' value stays one SQL literal.
    ''' </summary>
    Public Shared Sub UpdateHistorieErweitertUnterschluessel(ds As TORTERIODataSource, SAID As Integer, SchluesselAutoid As Integer, Schluessel_unternr As String)
        Try
            Dim sql As String = "update  T_SCHLM_HISTORIE set unterschluesselnr='" & Replace(Schluessel_unternr, "'", "''") & "'" & vbCrLf
            sql &= "where schluesselautoid=" & SchluesselAutoid & vbCrLf
            sql &= "and  anlagen_id = " & SAID & vbCrLf
            ds.ExcecuteNonQuery(sql)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Update in die Historietabelle(Erweitert)/Unerschlüsselnummer " & vbCrLf & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the key by number within the key system, then writes one plain and one extended
    ''' history entry. If the delete throws, no history is written and False is returned. A failing
    ''' history insert is only logged inside InsertHistorie, so True is still returned.
    ''' </summary>
    Public Shared Function DelSchluessel(ds As TORTERIODataSource, schluessel_nr As String, SAID As Integer, SchluesselAutoid As Integer) As Boolean
        Try

            Dim strSQL As String = "delete from t_schlm_schluessel where schluessel_nr='" & Replace(schluessel_nr, "'", "''") & "' and anlagen_id=" & SAID
            ds.ExcecuteNonQuery(strSQL)
            InsertHistorie("", "", ds, schluessel_nr, SAID, "", Now, False, SchluesselAutoid, Oldvalue:="", NewValue:=schluessel_nr, Aenderungstyp:="Schlüssel gelöscht")
            InsertHistorieErweitert(ds, SAID, "Schlüssel", "Löschen", "", schluessel_nr, "", "")
            Return True
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Löschen des Schlüssel", ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Removes the cylinder by number within the key system and writes no history entry.
    ''' </summary>
    Public Shared Function DelZylinder(ds As TORTERIODataSource, zyl_nr As String, SAID As Integer) As Boolean
        Try
            Dim strSQL As String = "delete from t_schlm_zylinder where zylinder_nr='" & Replace(zyl_nr, "'", "''") & "' and anlagen_id=" & SAID
            ds.ExcecuteNonQuery(strSQL)
            Return True
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Löschen des Zylinder", ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Lists the distinct idents of the people holding any key that is assigned to this cylinder.
    ''' The left join to T_FMS_Person together with "ident is not null" drops assignments without a
    ''' matching person. DISTINCT lists someone with two such keys once. There is no Try, so query
    ''' errors reach the caller.
    ''' </summary>
    Public Shared Function GetPeopleForCylinder(ds As TORTERIODataSource, cyl As String, anlage As String) As DataTable

        Dim sqlgetCylinder As String = "SELECT DISTINCT pers.IDENT 
								FROM  
								T_SCHLM_ZUWEISUNG_ZYLINDER zyl 
								INNER Join T_SCHLM_ZUWEISUNG_PERSONAL zup ON zyl.SCHLUESSEL_NR = zup.SCHLUESSEL_NR And zup.ANLAGEN_ID = zyl.ANLAGEN_ID 
								left JOIN T_FMS_Person pers ON PERSONAL_ID = pers.PNR 
								where zyl.ZYLINDER_NR =  '" + Replace(cyl, "'", "''") + "'
								And zyl.ANLAGEN_ID = '" + Replace(anlage, "'", "''") + "' 
								And ident is not null
								ORDER BY IDENT"

        Return ds.RunQuery(sqlgetCylinder)

    End Function

    ''' <summary>
    ''' Maps each cylinder number to the people holding a key for it. Rows (A, Z1), (B, Z1), (A, Z2)
    ''' become Z1 → [A, B] and Z2 → [A]. Cylinders without any person that has an ident do not
    ''' appear as keys. Each list keeps the IDENT order of the query, because GroupBy preserves
    ''' input order.
    ''' </summary>
    Public Shared Function GetPeopleCylinderAssigns(ds As TORTERIODataSource, anlage As String) As Dictionary(Of String, List(Of String))

        Dim sqlgetCylinder As String = "SELECT DISTINCT pers.IDENT, zyl.ZYLINDER_NR 
								FROM  
								T_SCHLM_ZUWEISUNG_ZYLINDER zyl 
								INNER Join T_SCHLM_ZUWEISUNG_PERSONAL zup ON zyl.SCHLUESSEL_NR = zup.SCHLUESSEL_NR And zup.ANLAGEN_ID = zyl.ANLAGEN_ID 
								left JOIN T_FMS_Person pers ON PERSONAL_ID = pers.PNR 
								where zyl.ANLAGEN_ID = @anlagenid
								And ident is not null
								ORDER BY IDENT"

        Dim dtZuweisungen As DataTable = ds.RunQuery(sqlgetCylinder, ds.GetNewParameter("anlagenid", anlage))

        Dim ZylinderNr = dtZuweisungen.AsEnumerable().GroupBy(Function(row) row("ZYLINDER_NR").ToString()).ToDictionary(Of String, List(Of String))(Function(group) group.Key, Function(group) group.Select(Function(row) row("ident").ToString()).Distinct().ToList())

        Return ZylinderNr

    End Function


    ''' <summary>
    ''' Fills the given ComboBox with key systems that have a non-empty nr and returns the same
    ''' instance. The display text is name + ' - ' + object bez, plus ' (inaktiv)'. For example,
    ''' name "Nord", no bez and inaktiv 1 gives "Nord -  (inaktiv)" with two spaces.
    ''' </summary>
    Public Shared Function GetComboSA(ds As TORTERIODataSource, Tcmb As ComboBox, liegid As String, SecPol As DRARALIOSecurityPolicy, ProvidedName As String, PNR_SAWoPersZuweisungHat As String, ShowInaktiv As Boolean) As ComboBox
        Try
            Dim strSQL As String = ""

            ' The value and display members name the id and name columns that every query variant
            ' below selects.
            Tcmb.ValueMember = "id"
            Tcmb.DisplayMember = "name"

            ' When a person or company id is given, liegid is ignored. The list is limited to key
            ' systems where that id appears as PERSONAL_ID or firmenid, with both columns compared
            ' as text.
            If PNR_SAWoPersZuweisungHat = String.Empty Then

                If liegid <> "" Then
                    strSQL &= "select id,isnull(name,'') + ' - ' + isnull(obj.bez,'') + case when inaktiv = 1 then ' (inaktiv)' else '' end   as name, lieg_id  from t_schlm_anlage" & vbCrLf
                    strSQL &= " left join t_objekt obj on obj.LIEGID = LIEG_ID and obj_id = objid" & vbCrLf
                    ' liegid is expected as ids joined by ',' without outer quotes. "A','B" is
                    ' split into A and B, quotes inside each id are doubled, and the result is
                    ' rejoined as IN ('A','B').
                    strSQL &= "  where lieg_id in  ('" & String.Join("','", liegid.Split({"','"}, StringSplitOptions.None).Select(Function(l) Replace(l, "'", "''"))) & "') and len(IsNull(nr,'')) > 0 "
                Else
                    strSQL &= "select id,isnull(name,'') + ' - ' + isnull(obj.bez,'') + case when inaktiv = 1 then ' (inaktiv)' else '' end  as name, lieg_id  from t_schlm_anlage" & vbCrLf
                    strSQL &= " left join t_objekt obj on obj.LIEGID = LIEG_ID and obj_id = objid" & vbCrLf
                    strSQL &= "  where len(IsNull(nr,'')) > 0" & vbCrLf
                End If
            Else
                strSQL &= "select id,isnull(name,'') + ' - ' + isnull(obj.bez,'') + case when inaktiv = 1 then ' (inaktiv)' else '' end  as name," & vbCrLf
                strSQL &= " lieg_id  from t_schlm_anlage" & vbCrLf
                strSQL &= " left join t_objekt obj on obj.LIEGID = LIEG_ID and obj_id = objid" & vbCrLf
                strSQL &= " where len(IsNull(nr,'')) > 0" & vbCrLf
                strSQL &= "and id in (select distinct anlagen_id from T_SCHLM_ZUWEISUNG_PERSONAL where convert(nvarchar(max),PERSONAL_ID)='" & Replace(PNR_SAWoPersZuweisungHat, "'", "''") & "' or convert(nvarchar(max),firmenid) = '" & Replace(PNR_SAWoPersZuweisungHat, "'", "''") & "')" & vbCrLf
            End If


            ' Appending "and ..." is valid because every query variant above already ends inside a
            ' WHERE clause.
            If Not ShowInaktiv Then
                strSQL &= "and (inaktiv = 0 or inaktiv is null)" & vbCrLf
            End If

            strSQL &= "order by name"

            ' A GroupLevel of 100 or below gets the unfiltered list. Higher levels go through
            ' LiegBerechtigung, which runs the SQL again itself and looks up its own policy from
            ' ProvidedName rather than using SecPol.
            If SecPol.GroupLevel <= 100 Then
                Tcmb.DataSource = ds.RunQuery(strSQL)
            Else
                Dim DS_tmp As DataTable = LiegBerechtigung(strSQL, ds, ProvidedName)
                Tcmb.DataSource = DS_tmp
            End If


            Return Tcmb
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Befüllen der Schließanlage " & vbCrLf & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs sql and removes every row the current user may not read, judged per row by LIEG_ID. The
    ''' query must therefore return a LIEG_ID column. No As clause is declared, so the DataTable is
    ''' returned typed as Object.
    ''' </summary>
    Public Shared Function LiegBerechtigung(sql As String, m_datasource As TORTERIODataSource, ProvidedName As String)
        Try
            Dim belzw As BelegungRow
            'Liegenschaftsberechtigung
            Dim secp As DRARALIOSecurityPolicy = GetInheritedSecPolicy(ProvidedName)

            Dim SACombo As DataTable = m_datasource.RunQuery(sql)

            Dim ZuLoeschenList As New ArrayList()
            Dim ZuLoeschen As String = String.Empty

            ' Above level 500 the user's current Belegung is fetched once, before the loop. Its
            ' RKVId decides which single site may remain, even though the variable is called
            ' ZuLoeschen.
            If secp.GroupLevel > 500 Then ' Hausmeister

                belzw = TORTERIO.BLL.FMBelegungLayer.GetCurrentUserBelegung(m_datasource, CurrentUser.PNR)

                If Not belzw Is Nothing Then
                    ZuLoeschen = belzw.RKVId
                End If

            End If

            For Each dr As DataRow In SACombo.Rows

                Try
                    ' Up to level 500 a row survives only if the project-dependent "Schluessel"
                    ' policy for its LIEG_ID allows read.
                    If secp.GroupLevel <= 500 Then
                        Dim liegsecp As Secure.Interface.DRARALIOSecurityPolicy
                        liegsecp = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend("Schluessel", dr.Item("LIEG_ID").ToString)
                        If Not liegsecp.AllowRead Then
                            ZuLoeschenList.Add(dr)
                        End If

                    ElseIf secp.GroupLevel > 500 Then
                        ' Above level 500 a row must also match the first six characters of the
                        ' user's RKVId. With RKVId "123456-..." only rows whose LIEG_ID is
                        ' "123456" can remain. Without a Belegung, ZuLoeschen stays empty and
                        ' every row is removed.
                        If ZuLoeschen <> String.Empty AndAlso dr.Item("LIEG_ID").ToString = ZuLoeschen.Substring(0, 6) Then
                            Dim hmsecp As Secure.Interface.DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend("Schluessel", dr.Item("LIEG_ID").ToString)
                            If Not hmsecp.AllowRead Then
                                ZuLoeschenList.Add(dr)
                            End If
                        Else
                            ZuLoeschenList.Add(dr)
                        End If
                    End If

                Catch ex As Exception

                End Try

            Next

            ' Removal happens after the loop because removing rows while For Each walks
            ' SACombo.Rows would invalidate the enumeration.
            For Each row As DataRow In ZuLoeschenList
                SACombo.Rows.Remove(row)
            Next

            Return SACombo
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim der Funktion LiegBerechtigung " & vbCrLf & ex.Message, ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns full person rows for everyone with at least one personal assignment in the key
    ''' system, ordered by ident. The IN subquery lists each person once, however many keys they
    ''' hold.
    ''' </summary>
    Public Shared Function GetPersZurSA(ds As TORTERIODataSource, AnlagenID As Integer) As DataTable
        Try
            Dim strSQL As String = "Select * from t_fms_person where pnr In (Select PERSONAL_ID from T_SCHLM_ZUWEISUNG_PERSONAL where ANLAGEN_ID=" & AnlagenID & ") " & vbCrLf
            strSQL &= "order by ident"
            Dim dt As DataTable = ds.RunQuery(strSQL)

            Return dt

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Befüllen der Personen " & vbCrLf & ex.Message, ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Key numbers come from the cylinder assignment table without DISTINCT, so a key assigned to
    ''' three cylinders appears three times.
    ''' </summary>
    Public Shared Function GetSchluesselZurSAZuw(ds As TORTERIODataSource, AnlagenID As Integer) As DataTable
        Try
            Dim strSQL As String = "Select SCHLUESSEL_NR from T_SCHLM_ZUWEISUNG_ZYLINDER where  ANLAGEN_ID= " & AnlagenID & vbCrLf
            strSQL &= "order by SCHLUESSEL_NR"
            Dim dt As DataTable = ds.RunQuery(strSQL)

            Return dt

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Befüllen der Schlüssel " & vbCrLf & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns all key rows of the key system ordered by key number. Failures are logged and yield
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetSchluesselZurSA(ds As TORTERIODataSource, AnlagenID As Integer) As DataTable
        Try
            Dim strSQL As String = "Select * from T_SCHLM_SCHLUESSEL where  ANLAGEN_ID=" & AnlagenID & vbCrLf
            strSQL &= "order by SCHLUESSEL_NR"
            Dim dt As DataTable = ds.RunQuery(strSQL)

            Return dt

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Schlüssel " & vbCrLf & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns all cylinder rows of the key system ordered by zylinder_nr. Failures are logged and
    ''' yield Nothing.
    ''' </summary>
    Public Shared Function GetZylinderZurSA(ds As TORTERIODataSource, AnlagenID As Integer) As DataTable
        Try
            Dim strSQL As String = "Select * from T_SCHLM_ZYLINDER where  ANLAGEN_ID=" & AnlagenID & vbCrLf
            strSQL &= "order by zylinder_nr"
            Dim dt As DataTable = ds.RunQuery(strSQL)
            Return dt

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Zylinder " & vbCrLf & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns schl_name of the first key with this number in the key system. If there is no such
    ''' key, Rows(0) throws and the caller gets Nothing after a message box.
    ''' </summary>
    Public Shared Function GetKeyNameByKeynr(m_ds As TORTERIODataSource, anlagenID As Integer, keynr As String) As String
        Try
            Dim strSQL As String = ""
            strSQL = "Select schl_name from t_schlm_schluessel where schluessel_nr='" & Replace(keynr, "'", "''") & "' and anlagen_id=" & anlagenID
            Dim dt_tmp As DataTable = m_ds.RunQuery(strSQL)
            Return dt_tmp.Rows(0).Item("schl_name").ToString
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen des Schlüsselnamen.", MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same lookup for a cylinder name. A missing cylinder likewise ends in a message box and
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetZylNameByZylnr(m_ds As TORTERIODataSource, anlagenID As Integer, zylynr As String) As String
        Try
            Dim strSQL As String = ""
            strSQL = "select zyl_name from t_schlm_zylinder where zylinder_nr='" & Replace(zylynr, "'", "''") & "' and anlagen_id = " & anlagenID
            Dim dt_tmp As DataTable = m_ds.RunQuery(strSQL)
            Return dt_tmp.Rows(0).Item("zyl_name").ToString
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen des Zylindernamen.", MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns the first matching door or window row with its inner and outer room ids and those
    ''' rooms' book number, door-sign number and usage, or Nothing. The room ids are cut from the
    ''' attributes text, where each id follows its key and ends at the literal two characters \n.
    ''' The offsets 14 and 15 are the lengths of 'ZU_RAUM_INNEN:' and 'ZU_RAUM_AUSSEN:'.
    ''' </summary>
    Public Shared Function GetZuRaumIds(m_ds As TORTERIODataSource, rkvID As String) As DataRow
        Try
            Dim strSQL As String = ""
            strSQL &= "select tuer.rkv_id,Tuer.INNEN,RAUM_INNEN.RAUMBUCHNUMMER as innenRBNR,RAUM_INNEN.TUERSNR as innenTRSNR,Tuer.AUSSEN,RAUM_AUSSEN.RAUMBUCHNUMMER as aussenRBNR,RAUM_AUSSEN.TUERSNR as aussenTRSNR,RAUM_AUSSEN.NUTZUNG as AussenNutzung,RAUM_INNEN.NUTZUNG as innenNutzung " & vbCrLf
            ' Worked case: attributes "ZU_RAUM_INNEN:R1\n..." has its key at position 1, so the
            ' value starts at 15. The next \n is at 17, which gives a length of 17 - 15 = 2 and
            ' the value "R1".
            strSQL &= "from (select T_ITEMS_AREa.RKV_id,substring(attributes,charindex('ZU_RAUM_INNEN:',attributes)+14 " & vbCrLf
            strSQL &= vbTab & ", charindex('\n', attributes , charindex('ZU_RAUM_INNEN:',attributes)+14) - (charindex('ZU_RAUM_INNEN:',attributes) + 14)) as INNEN," & vbCrLf
            strSQL &= vbTab & "substring(attributes,charindex('ZU_RAUM_AUSSEN:',attributes)+15 , charindex('\n', attributes , charindex('ZU_RAUM_AUSSEN:',attributes)" & vbCrLf
            strSQL &= vbTab & "+15) - (charindex('ZU_RAUM_AUSSEN:',attributes) + 15)) as AUSSEN " & vbCrLf
            strSQL &= vbTab & "from T_ITEMS_AREA  where (GEWERK_ID = 47 or gewerk_id = 46)) as Tuer" & vbCrLf
            strSQL &= vbTab & "left join QRR_RAUM as RAUM_INNEN on TUER.INNEN = RAUM_INNEN.RKV_ID  " & vbCrLf
            strSQL &= vbTab & "left join QRR_RAUM as RAUM_AUSSEN on TUER.AUSSEN = RAUM_AUSSEN.RKV_ID  " & vbCrLf
            strSQL &= " where tuer.rkv_id ='" & Replace(rkvID, "'", "''") & "'"

            Dim dt_tmp As DataTable = m_ds.RunQuery(strSQL)
            Dim dr As DataRow = Nothing

            If dt_tmp.Rows.Count > 0 Then
                dr = dt_tmp.Rows(0)
            End If


            Return dr
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der Zu_RaumIDs", MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds a label for the inner or outer room of a row shaped like GetZuRaumIds output. The
    ''' priority is door-sign number, then room book number, then the raw RKV_ID, then "Kein Raum
    ''' gefunden". For example, an empty innenTRSNR, innenRBNR "0815" and usage "Büro" give
    ''' "Raumbuchnr. : 0815 (Büro)".
    ''' </summary>
    Public Shared Function FestlegenZURaumIDs(m_ds As TORTERIODataSource, dr_ZURaumID As DataRow, Type As String) As String
        Try
            Dim strSQL As String = ""

            ' Type must be "innen" or "aussen". Any other value returns the still-empty strSQL.
            ' Column names here differ in case from the query aliases, which DataRow lookup by
            ' name tolerates.
            If Type = "innen" Then
                ' INNEN
                If dr_ZURaumID.Item("innenTRSNR").ToString = String.Empty Then
                    If dr_ZURaumID.Item("innenRBNR").ToString = String.Empty Then
                        ' Hier den fall abhandeln wenn Raum Buchnr und innen und türsnr nicht vorhanden
                        If dr_ZURaumID.Item("innen").ToString = String.Empty Then
                            Return "Kein Raum gefunden"
                        Else
                            Return "RKV_ID : " + dr_ZURaumID.Item("INNEN").ToString + " (" + dr_ZURaumID.Item("innennutzung").ToString + ")"
                        End If
                    Else
                        Return "Raumbuchnr. : " + dr_ZURaumID.Item("innenRBNR").ToString + " (" + dr_ZURaumID.Item("innennutzung").ToString + ")"
                    End If
                Else
                    Return "TuerSnr. : " + dr_ZURaumID.Item("innenTRSNR").ToString + " (" + dr_ZURaumID.Item("innennutzung").ToString + ")"
                End If
            ElseIf Type = "aussen" Then
                ' AUSSEN
                If dr_ZURaumID.Item("aussenTRSNR").ToString = String.Empty Then
                    If dr_ZURaumID.Item("aussenRBNR").ToString = String.Empty Then
                        ' Hier den fall abhandeln wenn Raum Buchnr und innen und türsnr nicht vorhanden
                        If dr_ZURaumID.Item("aussen").ToString = String.Empty Then
                            Return "Kein Raum gefunden"
                        Else
                            Return "RKV_ID : " + dr_ZURaumID.Item("aussen").ToString + " (" + dr_ZURaumID.Item("aussennutzung").ToString + ")"
                        End If
                    Else
                        Return "Raumbuchnr. : " + dr_ZURaumID.Item("aussenRBNR").ToString + " (" + dr_ZURaumID.Item("aussennutzung").ToString + ")"
                    End If
                Else
                    Return "TuerSnr. : " + dr_ZURaumID.Item("aussenTRSNR").ToString + " (" + dr_ZURaumID.Item("aussennutzung").ToString + ")"
                End If

            Else
                Return strSQL
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen des Schlüsselnamen." + ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Keeps only the keys that pnr held at moment dtp and removes the others from dt_keys itself,
    ''' which is also returned. For each key it runs one query over earlier extended history rows of
    ''' action 'Schlüssel'.
    ''' </summary>
    Public Shared Function WelcheSchluesselSindGueltig(m_ds As TORTERIODataSource, AnlagenID As Integer, dt_keys As DataTable, pnr As String, dtp As DateTime) As DataTable
        Try
            Dim rowsTo_REMOVE_keys As New ArrayList
            For Each dr As DataRow In dt_keys.Rows
                Dim anzahlRueck As Integer = 0
                Dim anzahlAus As Integer = 0
                Dim strSQL As String = "select * from T_SCHLM_HISTORIE_ERWEITERT where anlagenid=" & AnlagenID & vbCrLf
                strSQL &= " and aktion='Schlüssel' and Schluesselnr='" & Replace(dr.Item("schluessel_nr").ToString, "'", "''") & "' and pnr='" & Replace(pnr, "'", "''") & "'" & vbCrLf
                ' dtp is turned into text by DateTime's current-culture conversion and read back
                ' by SQL Server with style 103, day/month/year. The two formats have to agree.
                strSQL &= " and  crdat  < convert(datetime,'" & dtp & "',103)"
                Dim dtGueltigTest As DataTable = m_ds.RunQuery(strSQL)

                For Each drtmp As DataRow In dtGueltigTest.Rows
                    ' "Ausgabe" is tested first, so an aktion2 text that contains both words
                    ' counts as an issue.
                    If drtmp.Item("aktion2").ToString.Contains("Ausgabe") Then
                        anzahlAus += 1
                    ElseIf drtmp.Item("aktion2").ToString.Contains("Rückgabe") Then
                        anzahlRueck += 1
                    End If
                Next
                ' A key is removed when issues and returns balance or when no issue exists. 2
                ' issues and 1 return keeps it, 1 and 1 removes it, and 0 and 1 removes it. Any
                ' other unequal pair with at least one issue keeps it.
                If anzahlAus = anzahlRueck OrElse anzahlAus = 0 Then
                    rowsTo_REMOVE_keys.Add(dr)
                End If

            Next
            ' Rows are removed after the loop so the enumeration over dt_keys.Rows is not
            ' disturbed.
            For Each row As DataRow In rowsTo_REMOVE_keys
                dt_keys.Rows.Remove(row)
            Next
            Return dt_keys
        Catch ex As Exception
            MsgBox("Fehler beim Entfernen der Schlüssel(gültig)." + ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try


    End Function
    ''' <summary>
    ''' Filters dt_zylinder in place down to cylinders valid at dtp, in two passes that use the same
    ''' balance rule as the key check. The rows must have zylindernr and schluesselnr columns.
    ''' Cylinders dropped in the first pass are never queried in the second.
    ''' </summary>
    Public Shared Function WelcheZylinderSindGueltig(m_ds As TORTERIODataSource, AnlagenID As Integer, dt_zylinder As DataTable, dtp As DateTime) As DataTable
        Try
            Dim rowsTo_REMOVE As New ArrayList
            For Each dr As DataRow In dt_zylinder.Rows
                Dim anzahlRueck As Integer = 0
                Dim anzahlAus As Integer = 0
                Dim strSQL As String = "select * from T_SCHLM_HISTORIE_ERWEITERT where anlagenid=" & AnlagenID & vbCrLf
                ' First pass: cylinder-to-door events. "Zuweisung" counts as an assignment and
                ' "Zylinder entfernt" as a removal.
                strSQL &= "  and aktion='Zylinder/Tür' and Zylindernr='" & Replace(dr.Item("zylindernr").ToString, "'", "''") & "'" & vbCrLf
                strSQL &= " and  crdat  < convert(datetime,'" & dtp & "',103)"
                Dim dtGueltigTest As DataTable = m_ds.RunQuery(strSQL)


                For Each drtmp As DataRow In dtGueltigTest.Rows
                    If drtmp.Item("aktion2").ToString.Contains("Zuweisung") Then
                        anzahlAus += 1
                    ElseIf drtmp.Item("aktion2").ToString.Contains("Zylinder entfernt") Then
                        anzahlRueck += 1
                    End If
                Next
                If anzahlAus = anzahlRueck OrElse anzahlAus = 0 Then
                    rowsTo_REMOVE.Add(dr)
                End If
            Next
            For Each row As DataRow In rowsTo_REMOVE
                dt_zylinder.Rows.Remove(row)
            Next

            ' A fresh list so that rows already removed in the first pass are not removed a second
            ' time.
            rowsTo_REMOVE = New ArrayList
            For Each dr As DataRow In dt_zylinder.Rows
                Dim anzahlRueck As Integer = 0
                Dim anzahlAus As Integer = 0
                Dim strSQL As String = "select * from T_SCHLM_HISTORIE_ERWEITERT where anlagenid=" & AnlagenID & vbCrLf
                ' Second pass: events for this cylinder and key pair, so one cylinder row can
                ' survive the first pass and still drop out here.
                strSQL &= "  and aktion='Zylinder/Schlüssel' and Zylindernr='" & Replace(dr.Item("zylindernr").ToString, "'", "''") & "'" & vbCrLf
                strSQL &= " and schluesselnr='" & Replace(dr.Item("schluesselnr").ToString, "'", "''") & "'" & vbCrLf
                strSQL &= " and  crdat  < convert(datetime,'" & dtp & "',103)"
                Dim dtGueltigTest As DataTable = m_ds.RunQuery(strSQL)

                For Each drtmp As DataRow In dtGueltigTest.Rows
                    If drtmp.Item("aktion2").ToString.Contains("Zuweisung") Then
                        anzahlAus += 1
                    ElseIf drtmp.Item("aktion2").ToString.IndexOf("ZylSchlZuw entfernt", StringComparison.OrdinalIgnoreCase) >= 0 Then
                        anzahlRueck += 1
                    End If
                Next
                If anzahlAus = anzahlRueck OrElse anzahlAus = 0 Then
                    rowsTo_REMOVE.Add(dr)
                End If
            Next

            For Each row As DataRow In rowsTo_REMOVE
                dt_zylinder.Rows.Remove(row)
            Next


            Return dt_zylinder
        Catch ex As Exception
            MsgBox("Fehler beim Entfernen der Zylinder(gültig)." + ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Turns every reserved assignment of the holder into a normal one. FirmenID works as a mode
    ''' switch: the exact text "Firma" makes pnr a company id matched on firmenid, and any other
    ''' value makes it a person number matched on personal_id.
    ''' </summary>
    Public Shared Function ReservierungAusgabe(ds As TORTERIODataSource, pnr As String, FirmenID As String) As Boolean

        Try
            Dim strSQL As String = "update T_SCHLM_ZUWEISUNG_PERSONAL set reservierung=0" & vbCrLf
            If FirmenID = "Firma" Then
                strSQL &= "where firmenid = '" & Replace(pnr, "'", "''") & "'"
            Else
                strSQL &= "where personal_id = '" & Replace(pnr, "'", "''") & "'"
            End If
            ds.ExcecuteNonQuery(strSQL)

            Return True

        Catch ex As Exception
            MsgBox("Fehler bei der Ausgabe der Reservierten Schlüssel" + ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The opposite outcome to ReservierungAusgabe: instead of keeping the reserved assignments, it
    ''' deletes only those still flagged reservierung=1. Normal assignments of the same holder are
    ''' left untouched.
    ''' </summary>
    Public Shared Function ReservierungEntfernen(ds As TORTERIODataSource, pnr As String, FirmenID As String) As Boolean


        Try
            Dim strSQL As String = "delete from  T_SCHLM_ZUWEISUNG_PERSONAL" & vbCrLf
            If FirmenID = "Firma" Then
                strSQL &= "where firmenid = '" & Replace(pnr, "'", "''") & "'" & vbCrLf
            Else
                strSQL &= "where personal_id ='" & Replace(pnr, "'", "''") & "'" & vbCrLf
            End If
            strSQL &= "and reservierung=1"
            ds.ExcecuteNonQuery(strSQL)

            Return True

        Catch ex As Exception
            MsgBox("Fehler beim Entfernen der Reservierungen." + ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Sets schl_anzahl on the single key row with this id through InsertUpateManager's where
    ''' parameter.
    ''' </summary>
    Public Shared Function UpdateSchluesselAnzahl(ds As TORTERIODataSource, SchluesselAutoid As String, Anzahl As Integer) As Boolean
        Try

            Dim iumImp As New InsertUpateManager(ds, "T_schlm_schluessel")
            iumImp.AddDataParameter("schl_anzahl", Anzahl)
            iumImp.AddWhereParameter("id", SchluesselAutoid)
            iumImp.PerformUpdate()
            Return True

        Catch ex As Exception
            MsgBox("Fehler beim Anpassen der Schlüsselanzahl." + ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Deletes one personal assignment by its row id, limited to the key system.
    ''' </summary>
    Public Shared Sub DeletePerson(ds As TORTERIODataSource, id As String, AnlagenID As Integer)
        Try
            Dim strSQL As String = "delete from t_schlm_zuweisung_personal where anlagen_id=" & AnlagenID & " and id='" & Replace(id, "'", "''") & "'"
            ds.ExcecuteNonQuery(strSQL)

        Catch ex As Exception
            MsgBox("Update der Zuweisung war nicht erfolgreich", vbInformation, "Schlüssel Zurückgeben")
        End Try
    End Sub

    ''' <summary>
    ''' Raises the loss counter to the highest current value plus one and writes it to every row
    ''' with this key number in the key system. Rows holding 2 and 3 all become 4, and no value yet
    ''' gives 1. The read and the write are two separate statements.
    ''' </summary>
    Public Shared Sub UpdateKeyVerluste(ds As TORTERIODataSource, schluessel_nr As String, AnlagenID As Integer)
        Try
            Dim strSQL As String = "select max(schl_verlust) as verlust from t_schlm_schluessel where schluessel_nr='" & Replace(schluessel_nr, "'", "''") & "' and anlagen_id=" & AnlagenID
            Dim dr_verlust As DataRow = ds.RunQuery(strSQL).Rows(0)
            Dim Verlust As Integer
            If dr_verlust.Item("verlust") Is DBNull.Value Then
                Verlust = 1
            Else
                Verlust = dr_verlust.Item("verlust") + 1
            End If
            strSQL = "update t_schlm_schluessel set schl_verlust=" & Verlust & " where anlagen_id=" & AnlagenID & " and schluessel_nr='" & Replace(schluessel_nr, "'", "''") & "'"
            ds.ExcecuteNonQuery(strSQL)

        Catch ex As Exception
            MsgBox("Fehler beim Update der Schlüsseltabelle(Verlust)", vbOKCancel + vbInformation)
        End Try

    End Sub
    ''' <summary>
    ''' Same counting scheme for the defect counter: the highest schl_defekt plus one, or 1 when
    ''' none is set, written to all matching rows.
    ''' </summary>
    Public Shared Sub UpdateKeyDefekt(ds As TORTERIODataSource, schluessel_nr As String, AnlagenID As Integer)
        Try
            Dim strSQL As String = "select max(schl_defekt) as defekt from t_schlm_schluessel where schluessel_nr='" & Replace(schluessel_nr, "'", "''") & "' and anlagen_id=" & AnlagenID
            Dim dr_defekt As DataRow = ds.RunQuery(strSQL).Rows(0)

            Dim defekt As Integer
            If dr_defekt.Item("defekt") Is DBNull.Value Then
                defekt = 1
            Else
                defekt = dr_defekt.Item("defekt") + 1
            End If
            strSQL = "update t_schlm_schluessel set schl_defekt=" & defekt & " where anlagen_id=" & AnlagenID & " and schluessel_nr='" & Replace(schluessel_nr, "'", "''") & "'"
            ds.ExcecuteNonQuery(strSQL)

        Catch ex As Exception
            MsgBox("Fehler beim Update der Schlüsseltabelle(Defekt)", vbOKCancel + vbCritical)
        End Try
    End Sub
    Public Shared Function GetsqlSMZylinderliste() As String
        Try
            If SmMain.ShowAssignsChecked Then
                ' zylinderSort pads the number on the left with '~' to nine characters, so "42"
                ' becomes "~~~~~~~42". freie_zylinder is zyl_anzahl minus the door/other
                ' assignments, so 5 with 3 assignments gives 2. FOR XML path('') joins the key
                ' numbers as "A1,A2," with a trailing comma. dokumente counts documents whose
                ' RKV_ID is LIEG_ID + '-' + cylinder ID.
                Return "SELECT   a.zylinderfarbe, a.zylinderlaenge, a.ZYLINDER_NR,right('~~~~~~~~~'+ a.ZYLINDER_NR  ,9) as zylinderSort, a.ID, a.ZYLINDERSYSTEM, a.ZYLINDERART, a.ZYL_NAME, a.ZYL_ANZAHL, a.Standort,a.Einbauort,DetailsZumZylinder, 
										 zyl_anzahl- (select count(t_schlm_zuweisung_tuer_sonst.zylinder_nr) as cnt from t_schlm_zuweisung_tuer_sonst where anlagen_id = @anlagenId   and a.zylinder_nr = t_schlm_zuweisung_tuer_sonst.zylinder_nr) as freie_zylinder,
										(SELECT     COUNT(schluessel_NR) AS cnt_vergeben  FROM  T_SCHLM_ZUWEISUNG_zylinder b WHERE      (b.ZYLINDER_NR = a.ZYLINDER_NR) and anlagen_id = @anlagenId) AS count_zugewiesen
										,(select schluessel_nr + ',' as [text()] from T_SCHLM_ZUWEISUNG_zylinder schl where schl.ZYLINDER_NR = a.ZYLINDER_NR and schl.anlagen_id = anlage.id FOR XML path('') ) as zugewieseneSchluessel
										,a.anmerkung, anlage.LIEG_ID, 'Dokumente (' + convert(nvarchar,(select COUNT(*) from T_DOC_EXT where CategoryID=" & 1775 & " and WID=" & 15 & " and RKV_ID= anlage.LIEG_ID  + '-' + convert(nvarchar,a.ID))) + ')' as dokumente
										from t_schlm_zylinder a 
										inner join T_SCHLM_ANLAGE anlage
										on anlage.ID = a.ANLAGEN_ID
										where a.anlagen_id = @anlagenId"
            Else
                Return "SELECT   a.zylinderfarbe, a.zylinderlaenge, a.ZYLINDER_NR,right('~~~~~~~~~'+ a.ZYLINDER_NR  ,9) as zylinderSort, a.ID, a.ZYLINDERSYSTEM, a.ZYLINDERART, a.ZYL_NAME, a.ZYL_ANZAHL, a.Standort,a.Einbauort,DetailsZumZylinder, 
										 zyl_anzahl- (select count(t_schlm_zuweisung_tuer_sonst.zylinder_nr) as cnt from t_schlm_zuweisung_tuer_sonst where anlagen_id = @anlagenId   and a.zylinder_nr = t_schlm_zuweisung_tuer_sonst.zylinder_nr) as freie_zylinder
										,a.anmerkung, anlage.LIEG_ID, 'Dokumente (' + convert(nvarchar,(select COUNT(*) from T_DOC_EXT where CategoryID=" & 1775 & " and WID=" & 15 & " and RKV_ID= anlage.LIEG_ID  + '-' + convert(nvarchar,a.ID))) + ')' as dokumente
										from t_schlm_zylinder a 
										inner join T_SCHLM_ANLAGE anlage
										on anlage.ID = a.ANLAGEN_ID
										where a.anlagen_id = @anlagenId"
            End If


        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen des SQL" & vbCrLf & ex.Message, ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Stores a reminder date under the key "SAID-KeyNr-pnr", so 7, "K12" and "P3" give "7-K12-P3".
    ''' The text is converted by FMCommon.FromX14Date without the empty check that
    ''' SavePMSchluesselausgabe does.
    ''' </summary>
    Public Shared Sub SaveErinnerungsdatum(ds As TORTERIODataSource, Said As Integer, KeyNr As String, pnr As String, tdterinnerung As String, autoid As Integer)
        Try
            FMTerminLayer.SaveDates(ds,
                         "Schlüsselmanagement",
                         "SchlüsselausgabeErinnerung",
                         autoid,
                         Said & "-" & KeyNr & "-" & pnr,
                         FMCommon.FromX14Date(tdterinnerung),
                         "SchlüsselausgabeErinnerung",
                         "")

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Speichern des Erinnerungsdatums " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the reminder event first and then saves its date under the same "SAID-KeyNr-PNR" key
    ''' as SaveErinnerungsdatum. The description names the key system, the key and the holder, and
    ''' the event is sent to the current user's e-mail address. Any failure is logged and ends the
    ''' whole sequence.
    ''' </summary>
    Public Shared Sub SavePMSchluesselausgabe(ds As TORTERIODataSource, SAID As Integer, KeyNR As String, PNR As String, tDTErinnerung As String, AutoID As Integer)
        Try
            Dim m_Termin As New TORTERIO.BLL.PM.Parameters.Termin(String.Empty, "SchlüsselausgabeErinnerung", "Schlüsselmanagment", "Schlüsselausgabe", AutoID, SAID & "-" & KeyNR & "-" & PNR, tDTErinnerung)

            Dim strBeschreibung As String = "Erinnerung an die Schüsselausgabe" & vbCrLf
            strBeschreibung += "Schließanlage: " & FMSchluessel.GetSchliessanlage(ds, SAID).Item("Name") & vbCrLf
            strBeschreibung += "Schlüsselnummer: " & KeyNR & vbCrLf
            ' The holder's name is the person's Ident, or the company name when no person matches.
            strBeschreibung += "Ausgegeben an: " & DBLayer.GetNamePersonFirma(ds, PNR) & vbCrLf

            m_Termin.Beschreibung = strBeschreibung
            m_Termin.Email1 = FMCommon.GetEmailFromPNR(ds, PlugInManager.Instance.SecurityProvider.CurrentUser.PNR, False, "")
            FMTerminLayer.HandleTerminEvent(ds, m_Termin, DRARALIOSecurityProvider.CurrentUser.ID)
            Dim tmpTDTErinnerung As DateTime?
            ' An empty or missing reminder text is saved as no date rather than being passed to
            ' FromX14Date.
            If tDTErinnerung IsNot Nothing AndAlso Not tDTErinnerung.ToString = String.Empty Then
                tmpTDTErinnerung = FMCommon.FromX14Date(tDTErinnerung)
            Else
                tmpTDTErinnerung = Nothing
            End If
            FMTerminLayer.SaveDates(ds,
                         "Schlüsselmanagement",
                         "SchlüsselausgabeErinnerung",
                         AutoID,
                         SAID & "-" & KeyNR & "-" & PNR,
                         tmpTDTErinnerung,
                         "SchlüsselausgabeErinnerung",
                         strBeschreibung)

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Speichern des Events(Schlüsselausgabe) " & vbCrLf & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the key number of the first row whose ID matches. LIKE without wildcards compares
    ''' like equality, but % or _ in id would act as wildcards. With no match, Rows(0) throws to the
    ''' caller, since there is no Try.
    ''' </summary>
    Public Shared Function GetKeyNrFromID(ds As TORTERIODataSource, id As String) As String
        Dim strSQL As String = ""
        strSQL = "Select Schluessel_nr from T_SCHLM_SCHLUESSEL where ID like ('" & Replace(id, "'", "''") & "')"
        Dim dt_tmp As DataTable = ds.RunQuery(strSQL)
        Return dt_tmp.Rows(0).Item("Schluessel_nr")

    End Function

    ''' <summary>
    ''' Resolves an id to a display name. It is tried first as a person number (Ident), then as a
    ''' company AutoID (Firma), and "" is returned when GetValue gives Nothing for both.
    ''' </summary>
    Public Shared Function GetNamePersonFirma(ds As TORTERIODataSource, pnr As String) As String
        Dim strSQL As String = ""
        Dim retValue As Object
        strSQL = "Select Ident from T_FMS_PERSON where PNR = '" & Replace(pnr, "'", "''") & "'"

        retValue = (ds.GetValue(strSQL))
        If retValue Is Nothing Then
            strSQL = "Select Firma from T_FIRMENVERWALTUNG where AutoID = '" & Replace(pnr, "'", "''") & "'"

            retValue = (ds.GetValue(strSQL))
            If Not retValue Is Nothing Then
                Return retValue.ToString
            Else
                Return ""
            End If
        Else
            Return retValue.ToString
        End If
    End Function

    ''' <summary>
    ''' Lists every key with its key-system name and the comma-joined names of its holders, for
    ''' example "X,Y,". The left join keeps keys whose key system is missing, with NAME null.
    ''' </summary>
    Public Shared Function GetSchliessanlagen(ds As TORTERIODataSource) As DataTable
        Dim strSQL As String = "select s.SCHLUESSEL_NR, s.SCHL_NAME, a.NAME, " & vbCrLf
        strSQL &= "(select distinct dbo.PnrsToNames(pers.PERSONAL_ID,',','','') + ',' as [text()] from t_schlm_zuweisung_personal pers  where pers.SCHLUESSEL_NR = s.SCHLUESSEL_NR  and pers.ANLAGEN_ID=a.id  FOR XML path('') ) as zugewiesenePerson " & vbCrLf
        strSQL &= " from T_SCHLM_SCHLUESSEL as s" & vbCrLf
        strSQL &= " left join T_SCHLM_ANLAGE as a" & vbCrLf
        strSQL &= " on s.ANLAGEN_ID = a.ID"
        strSQL &= " order by a.NAME, s.SCHLUESSEL_NR"

        Return ds.RunQuery(strSQL)
    End Function

    ''' <summary>
    ''' Splits the given person numbers into those already assigned to this key in the key system
    ''' and those that are new, running one COUNT query per entry. Blank entries are skipped, and
    ''' duplicates land twice. ["P1", "", "P2"] with only P1 assigned gives ([P1], [P2]).
    ''' </summary>
    Public Shared Function GetPersonenNachZuweisung(ds As TORTERIODataSource, pers As List(Of String), schluesselNr As String, anlagenId As Integer) As (zugewieseneP As List(Of String), neueP As List(Of String))
        Dim zugewieseneP As New List(Of String)
        Dim neueP As New List(Of String)

        For Each p As String In pers
            If Not String.IsNullOrWhiteSpace(p) Then
                Dim strSQL As String = "SELECT COUNT(personal_id) AS cnt FROM t_schlm_zuweisung_personal WHERE personal_id='" & Replace(p, "'", "''") & "' AND schluessel_nr='" & Replace(schluesselNr, "'", "''") & "' AND anlagen_id=" & anlagenId

                Dim result As Integer = ds.RunQuery(strSQL).Rows(0).Item("cnt")

                If result > 0 Then
                    zugewieseneP.Add(p)
                Else
                    neueP.Add(p)
                End If
            End If
        Next

        Return (zugewieseneP, neueP)
    End Function

    ''' <summary>
    ''' Returns the reserved assignments of a person. It matches personal_id only, so company
    ''' reservations are not included.
    ''' </summary>
    Public Shared Function GetReservierteKeyFromPNR(ds As TORTERIODataSource, pnr As String) As DataTable

        Dim strSQL As String = "select id,SCHLUESSEL_NR,anlagen_id from t_schlm_zuweisung_personal " & vbCrLf
        strSQL &= "where PERSONAL_ID = '" & Replace(pnr, "'", "''") & "'  and Reservierung = 1" & vbCrLf
        Return ds.RunQuery(strSQL)

    End Function
    ''' <summary>
    ''' Returns the matching sub-key rows. An empty table means that sub-key number does not exist
    ''' for the key yet.
    ''' </summary>
    Public Shared Function AbfrageUnterSchluesselVorhanden(ds As TORTERIODataSource, AnlagenID As Integer, SchluesselNR As String, USchluesselNR As String) As DataTable
        Try
            Dim strSQL As String = "Select * from T_SCHLM_SCHLUESSEL_unterschluessel where  ANLAGEN_ID=" & AnlagenID & vbCrLf
            strSQL &= "and Schluessel_nr='" & Replace(SchluesselNR, "'", "''") & "'"
            strSQL &= "and USchluessel_nr='" & Replace(USchluesselNR, "'", "''") & "'"

            Dim dt As DataTable = ds.RunQuery(strSQL)
            Return dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Unterschlüssel(vorhanden) " & vbCrLf & ex.Message, ex)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Proposes the next sub-key number as the highest numeric one plus one, or 1 when none exists
    ''' yet. Rows whose number is not numeric are ignored. On failure, Return Nothing in an Integer
    ''' function yields 0.
    ''' </summary>
    Public Shared Function GetNextUnterschluesselNR(ds As TORTERIODataSource, AnlagenID As Integer, SchluesselNR As String) As Integer
        Try
            Dim strSQL As String = "select isnull(MAX(uschluessel_nr),0) +1 as NextNr" & vbCrLf
            strSQL &= "from T_SCHLM_SCHLUESSEL_unterschluessel" & vbCrLf
            strSQL &= "where isnumeric(uschluessel_nr) = 1" & vbCrLf
            strSQL &= "and anlagen_id = " & AnlagenID & vbCrLf
            strSQL &= "and schluessel_nr ='" & Replace(SchluesselNR, "'", "''") & "'" & vbCrLf

            Dim nextNr As Integer = ds.RunQuery(strSQL).Rows(0).Item("Nextnr")
            Return nextNr

        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der nächsten Unterschlüsselnummer" & vbCrLf & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns all sub-key rows of one key in the key system. Failures are logged and yield
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetUnterschluesselZuSchluessel(ds As TORTERIODataSource, AnlagenID As Integer, Schluessel_NR As String) As DataTable
        Try
            Dim strSQL As String = "select * from T_SCHLM_SCHLUESSEL_unterschluessel" & vbCrLf
            strSQL &= "where anlagen_id = " & AnlagenID & vbCrLf
            strSQL &= "and schluessel_nr='" & Replace(Schluessel_NR, "'", "''") & "'" & vbCrLf

            Return ds.RunQuery(strSQL)
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Auslesen der Unterschlüssel " & vbCrLf & ex.Message, ex)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Looks up the assignment row id for a key, person and key system with bound parameters. It
    ''' returns the first ID found, or -1 when none exists, and lets query errors propagate.
    ''' </summary>
    Public Shared Function GetAutoIDFromKeyByPerson(ds As TORTERIODataSource, schluesselNr As String, pnr As String, anlagenId As Integer) As Integer
        Dim strSQL As String = "SELECT ID FROM T_SCHLM_ZUWEISUNG_PERSONAL WHERE SCHLUESSEL_NR=@schluesselNr AND PERSONAL_ID=@pnr AND ANLAGEN_ID=@anlagenID"

        Dim params As New List(Of DbParameter)

        params.Add(ds.GetNewParameter("@schluesselNr", schluesselNr))
        params.Add(ds.GetNewParameter("@pnr", pnr))
        params.Add(ds.GetNewParameter("@anlagenID", anlagenId))

        Dim dt = ds.RunQuery(strSQL, params.ToArray)

        If dt.Rows.Count > 0 Then
            Return CInt(dt.Rows(0).Item("ID"))
        End If

        Return -1
    End Function

End Class
