' Searches the key management tables. The constructor registers three string parameters in a fixed
' order: key number, cylinder number and plant name. Search reads these by position, checks read
' permission and rejects unusable combinations. It then builds either a key search or a cylinder
' search, with an optional plant filter, and binds all three values as LIKE patterns. Each
' returned row becomes a result entry with navigation links to its door and, where known, to its
' inner and outer rooms.
Imports TORTERIO.Search
Imports System.Data.Common
Imports TORTERIO.XMLStructure
Imports Secure.Interface

Public Class SMManSearchProvider
    Inherits SearchProviderBase

    ''' <summary>
    ''' Data source passed to the constructor; Search uses it both to create the DbParameters and to
    ''' run the query.
    ''' </summary>
    Dim m_ds As TORTERIODataSource

    Public Shared Property Instance As SMManSearchProvider

    Public Sub New(ByVal ds As TORTERIODataSource)

        MyBase.New()
        MyBase.m_Id = Guid.NewGuid
        m_ds = ds

        MyBase.m_Name = "SMManSearchProvider"
        MyBase.m_DisplayName = "Suchen im Schlüsselmanagement"
        MyBase.m_Description = m_DisplayName
        Call AddParameters()

    End Sub

    ''' <summary>
    ''' Search relies on this order: Parameter(0) is the key number, (1) the cylinder number and (2)
    ''' the plant name. Reordering these entries changes which checks and which query Search
    ''' applies.
    ''' </summary>
    Private Sub AddParameters()
        MyBase.m_Parameters = New List(Of ISearchParameter)
        MyBase.m_Parameters.Add(New SearchParameter("schluessel_nr", "Schlüsselnr.", GetType(String)))
        MyBase.m_Parameters.Add(New SearchParameter("zylinder_nr", "Zylindernr.", GetType(String)))
        MyBase.m_Parameters.Add(New SearchParameter("anlagenname", "Schließanlage", GetType(String)))

    End Sub

    Public Overrides Function Search(ByVal Parameter As System.Collections.Generic.List(Of TORTERIO.Search.ISearchParameter)) As TORTERIO.Search.ISearchResultList
        Try
            ' Without read permission on "Schluessel" the body is skipped and the method returns
            ' Nothing, unlike the rejected-input cases below, which return an empty SearchResult.
            Dim sec As ISecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Schluessel")
            If sec.AllowRead Then
                Dim sql As String = ""

                'Zwingende Parameter
                If Parameter(0).Value = Nothing _
                   AndAlso Parameter(1).Value = Nothing _
                   AndAlso Parameter(2).Value = Nothing Then
                    ' Exactly one of key or cylinder must be given; the plant name only narrows
                    ' the search. For example, key given, cylinder empty and plant given is
                    ' accepted, while plant alone is rejected.
                    Return New SearchResult
                ElseIf Not Parameter(0).Value = Nothing AndAlso Not Parameter(1).Value = Nothing Then
                    MsgBox("Es kann nicht nach Beiden Kriterien gesucht werden.", MsgBoxStyle.Exclamation)
                    Return New SearchResult
                ElseIf Parameter(0).Value = Nothing _
                        AndAlso Parameter(1).Value = Nothing _
                        AndAlso Not Parameter(2).Value = Nothing Then
                    MsgBox("Nur nach der Schließanlage alleine kann nicht gesucht werden.", MsgBoxStyle.Exclamation)
                    Return New SearchResult
                End If

                'SQL Select anpassen
                Dim sqlpart As String
                ' FROM clause shared by both search kinds. All joins start from the cylinder
                ' assignment table and are left joins, so assignments without a door, key or room
                ' still appear. The derived table merges doors and windows, so tuer_id can resolve
                ' to either one.
                sqlpart = "    from T_SCHLM_ZUWEISUNG_ZYLINDER zuw  " & vbCrLf
                sqlpart += "left join T_SCHLM_ZUWEISUNG_TUER_SONST tuer on tuer.ZYLINDER_NR = zuw.ZYLINDER_NR and tuer.anlagen_id=zuw.anlagen_id" & vbCrLf
                sqlpart += "left join T_SCHLM_SCHLUESSEL schl on schl.SCHLUESSEL_NR = zuw.SCHLUESSEL_NR and schl.anlagen_id = zuw.anlagen_id" & vbCrLf
                sqlpart += "left join T_SCHLM_ZYLINDER zyl on zyl.ZYLINDER_NR = zuw.ZYLINDER_NR and  zyl.anlagen_id = zuw.anlagen_id" & vbCrLf
                sqlpart += "left join t_schlm_anlage anlage on anlage.id = zuw.anlagen_id" & vbCrLf
                sqlpart += "left join(" & vbCrLf
                sqlpart += "          select RKV_id,ZU_RAUM_INNEN as INNEN,ZU_RAUM_AUSSEN as AUSSEN " & vbCrLf
                sqlpart += "           from qrr_tuer " & vbCrLf
                sqlpart += "          union all select RKV_id,ZU_RAUM_INNEN as INNEN,ZU_RAUM_AUSSEN as AUSSEN " & vbCrLf
                sqlpart += "           from qrr_fenster " & vbCrLf
                sqlpart += "      " & vbTab & ") AS TUERids on TUERids.RKV_ID=tuer.TUER_ID" & vbCrLf
                sqlpart += "left join QRR_RAUM as RAUM_INNEN on TUERids.INNEN = RAUM_INNEN.RKV_ID  " & vbCrLf
                sqlpart += "      left join QRR_RAUM as RAUM_AUSSEN on TUERids.AUSSEN = RAUM_AUSSEN.RKV_ID  " & vbCrLf

                'SQL Query sauber zusammensetzten
                If Not Parameter(0).Value = Nothing Then
                    ' The key search also selects the key columns. The plant filter is appended
                    ' after the WHERE line's trailing line break, so it extends that condition
                    ' with AND.
                    sql = " select distinct zuw.zylinder_nr,zyl.zyl_name,tuer_id,schl.schluessel_nr,schl.schl_name,anlage.name  ,TUERids.INNEN,TUERids.AUSSEN  " & vbCrLf
                    sql += sqlpart
                    sql += "where (schl.SCHLUESSEL_NR like @schluessel_nr or schl.schl_name like @schluessel_nr)" & vbCrLf
                    If Not Parameter(2).Value = Nothing Then
                        sql += "and schl.anlagen_id in (select id from t_schlm_anlage where name like @anlagenname)"
                    End If
                ElseIf Not Parameter(1).Value = Nothing Then
                    ' The cylinder search omits the key columns and filters the plant through the
                    ' assignment's plant id rather than the key's.
                    sql = " select distinct zuw.zylinder_nr,zyl.zyl_name,tuer_id,anlage.name ,TUERids.INNEN,TUERids.AUSSEN  " & vbCrLf
                    sql += sqlpart
                    sql += "where (zuw.zylinder_NR like @zylinder_nr or zyl.zyl_name like @zylinder_nr)" & vbCrLf
                    If Not Parameter(2).Value = Nothing Then
                        sql += "and zuw.anlagen_id in (select id from t_schlm_anlage where name like @anlagenname)"
                    End If
                End If

                ' A parameter not found by name stays DBNull; an empty value becomes "%", so LIKE
                ' against it matches every row.
                Dim schluessel_nr As Object = DBNull.Value
                Dim zylinder_nr As Object = DBNull.Value
                Dim anlagenname As Object = DBNull.Value

                For Each p As ISearchParameter In Parameter
                    Select Case p.Name
                        Case "schluessel_nr"
                            schluessel_nr = IIf(p.Value = String.Empty, "%", p.Value)
                        Case "zylinder_nr"
                            zylinder_nr = IIf(p.Value = String.Empty, "%", p.Value)
                        Case "anlagenname"
                            anlagenname = IIf(p.Value = String.Empty, "%", p.Value)
                    End Select
                Next

                ' All three parameters are bound even when the chosen query references only some
                ' of them.
                Dim parCol As New List(Of System.Data.Common.DbParameter)

                parCol.Add(m_ds.GetNewParameter("@schluessel_nr", schluessel_nr))
                parCol.Add(m_ds.GetNewParameter("@zylinder_nr", zylinder_nr))
                parCol.Add(m_ds.GetNewParameter("@anlagenname", anlagenname))

                ' Lets users type * as a wildcard: "12*" becomes "12%", which matches any value
                ' starting with 12.
                For Each p As System.Data.Common.DbParameter In parCol
                    If Not IsDBNull(p.Value) AndAlso Not p.Value = String.Empty Then
                        p.Value = p.Value.ToString.Replace("*", "%")
                    End If
                Next

                Dim ergDs As DataTable = m_ds.RunQuery(sql, parCol.ToArray)

                Dim ergList As New SearchResult
                ' These columns match the selected fields. The key columns are added only for a
                ' key search, mirroring that query's select list.
                ergList.Columns.Add(New SearchResultColumn("name", "Schließanlage", GetType(String)))
                ergList.Columns.Add(New SearchResultColumn("zylinder_nr", "Zylindernr.", GetType(String)))
                ergList.Columns.Add(New SearchResultColumn("zyl_name", "Zylindername", GetType(String)))

                If Not Parameter(0).Value = Nothing Then
                    ergList.Columns.Add(New SearchResultColumn("schluessel_nr", "Schluesselnr", GetType(String)))
                    ergList.Columns.Add(New SearchResultColumn("schl_name", "Schlüsselname", GetType(String)))
                End If

                ' Walking rows from last to first and inserting each at position 0 keeps the query
                ' order. For rows A, B, C: inserting C gives [C], then B gives [B, C], then A
                ' gives [A, B, C].
                For i As Integer = ergDs.Rows.Count - 1 To 0 Step -1
                    Dim SearchResEntry As SearchResultEntryForDataRow

                    Dim zeile As DataRow = ergDs.Rows(i)
                    SearchResEntry = New SearchResultEntryForDataRow(zeile)

                    If Not IsDBNull(zeile.Item("tuer_id")) _
                      AndAlso Not zeile.Item("tuer_id").ToString = String.Empty Then
                        ' Each added link rebuilds the entry from the growing list, so the last
                        ' entry built holds the door link plus any room links. Room links are
                        ' considered only when a door id is present.
                        Dim link As New RKVElement("Gehe zu Tür (" & zeile.Item("tuer_id").ToString & ")", zeile.Item("tuer_id").ToString, 47)
                        Dim links As New List(Of RKVElement)
                        links.Add(link)
                        SearchResEntry = New SearchResultEntryForDataRow(zeile, links.ToArray)

                        ' Only DBNull is checked here, so an empty room id would still produce a
                        ' link.
                        If Not IsDBNull(zeile.Item("innen")) Then
                            link = New RKVElement("Raum Innen (" & zeile.Item("innen").ToString & ")", zeile.Item("innen").ToString, 49)
                            links.Add(link)
                            SearchResEntry = New SearchResultEntryForDataRow(zeile, links.ToArray)
                        End If

                        If Not IsDBNull(zeile.Item("aussen")) Then
                            link = New RKVElement("Raum Außen (" & zeile.Item("aussen").ToString & ")", zeile.Item("aussen").ToString, 49)
                            links.Add(link)
                            SearchResEntry = New SearchResultEntryForDataRow(zeile, links.ToArray)
                        End If
                    End If

                    ergList.InsertResultEntry(SearchResEntry, 0)
                Next

                Return ergList
            End If
        Catch ex As Exception
            ' Any failure, including one from the query, is shown to the user, and the method then
            ' returns Nothing.
            MsgBox("Fehler beim Suchen nach Schlüssel." & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try

        Return Nothing
    End Function
End Class
