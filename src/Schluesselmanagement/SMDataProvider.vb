' Publishes key-management data (cylinders, keys, persons and room labels) as property sets for
' drawing objects, sending every batch through the plug-in manager. PublishAll and PublishIntern
' pick a plant id from the first id that GetLiegIds_FromROOMs_Arr returns and call PublishAllInfo.
' PublishAllInfo resolves the floor ids and loads the key rows once. It feeds those rows first to
' PublishInfo, which groups them by door, and then to PublishInfoRaum, which groups them by inner
' room. Both grouping methods fill one dictionary and flush it each time the grouping id changes,
' so rows must arrive ordered by that id. PublishInfo then sends "SMZylZugew" = "Nein" to lockable
' objects that got no cylinder row.
Option Explicit On

Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

Namespace Schluesselmanagement
Public Class SMDataProvider
    Implements IElementsDataProvider

    ''' <summary>
    ''' Every batch is sent through PublishInformation on this manager, keyed by the collector name
    ''' and a category string that starts with "SMMan".
    ''' </summary>
    Private m_PManager As PlugInManager
    ''' <summary>
    ''' Source for the FMSchluessel lookups and for the raw SQL in PublishInfo's no-row branch.
    ''' </summary>
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource
    ''' <summary>
    ''' Display texts passed to PropertyValue. m_SMCategory is also the base of each per-plant
    ''' category, for example "Schlüsselmanagement_Anlagenname_" followed by the plant name.
    ''' </summary>
    Private m_ZylNameDesc As String = "Zylinderbeschreibung"
    Private m_ZylName As String = "Zylindernummer"
    Private m_ZylTuerDesc As String = "Zylindernummer die der Tür zugewiesen ist"
    Private m_SMCategory As String = "Schlüsselmanagement"
    Private m_PersDisplayName As String = "Person"
    Private m_PersDesc As String = "Person die die Tür sperren kann"
    Private m_KeyNameDesc As String = "Schlüsselbeschreibung"
    Private m_KeyName As String = "Schlüsselnummer"
    Private m_KeyTuerDesc As String = "Schlüssel mit der man die Tür sperren kann"

    ''' <summary>
    ''' Both arguments must be non-null: every publishing path calls m_PManager, and the lookups
    ''' query m_ds.
    ''' </summary>
    Public Sub New(PManager As PlugInManager, ds As TORTERIODataSource)
        Me.m_PManager = PManager
        Me.m_ds = ds
    End Sub

    Public ReadOnly Property Name() As String Implements TORTERIO.XMLStructure.IElementsDataProvider.Name
        Get
            Return "SMManData"
        End Get
    End Property

    ''' <summary>
    ''' Name der Eigenschaft zum ermitteln der Klasse des XML Files
    ''' </summary>
    Public ReadOnly Property ProvidedName() As String Implements TORTERIO.XMLStructure.IElementsDataProvider.ProvidedName
        Get
            Return "Schluessel"
        End Get
    End Property

    Public ReadOnly Property ProvidedName2() As String Implements TORTERIO.XMLStructure.IElementsDataProvider.ProvidedName2
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property ProvidedName3() As String Implements TORTERIO.XMLStructure.IElementsDataProvider.ProvidedName3
        Get
            Return String.Empty
        End Get
    End Property

    Public Function PublishData(ByVal data As System.Collections.IList) As Integer Implements TORTERIO.XMLStructure.IElementsDataProvider.PublishData

    End Function

    Public Function PublishData(ByVal doc As XMLDoc) As Integer Implements IElementsDataProvider.PublishData

    End Function

    ''' <summary>
    ''' Any exception from the publishing chain is shown through LogHandler instead of being
    ''' rethrown. The function never assigns a result, so it returns 0.
    ''' </summary>
    Public Function PublishAll(ByVal Doc As XMLDoc) As Integer Implements IElementsDataProvider.PublishAll
        Try
            PublishIntern(Doc)
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMDataProvider), "Fehler in PublishAll " & vbCrLf & ex.Message, ex)
        End Try
    End Function

    Public Sub PublishIntern(ByVal doc As XMLDoc)
        ' Only the first id of the array is used to look up the plant.
        Dim arr() As String = Common.ObjectKeyProvider.GetLiegIds_FromROOMs_Arr(doc)
        If arr IsNot Nothing AndAlso arr.Length > 0 Then
            Dim dt As DataTable = FMSchluessel.GetSchliessanlage(m_ds, arr(0).ToString)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                ' The first plant row's "id" becomes SAID. The limit setting defaults to 0, and
                ' PublishInfo and PublishInfoRaum treat 0 or less as "no limit".
                PublishAllInfo(CInt(dt.Rows(0)("id")), PropertyService.Get("RKVView.Schluesselmanagement.PublishMaxAnzahl", 0), doc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same entry point as above, but with an explicit plant id, and it always publishes against
    ''' the globally current document.
    ''' </summary>
    Public Sub PublishIntern(ByVal SAId As Integer, ByVal PublishMaxAnzahl As Integer)
        PublishAllInfo(SAId, PublishMaxAnzahl, XMLDoc.CurrentXMLDoc)
    End Sub

    ''' <summary>
    ''' Builds door-level properties from dt, which must be ordered so that all rows of one tuer_id
    ''' are adjacent. Each door's dictionary is published when the next door starts, and once more
    ''' at the end. An empty TuerIDs means "all lockable objects of the current drawing". Otherwise
    ''' TuerIDs is a comma list of quoted ids whose room data is fetched when dt has no rows.
    ''' </summary>
    Public Sub PublishInfo(ByVal dt As DataTable, ByVal TuerIDs As String, ByVal PublishMaxAnzahl As Integer)
        Dim CurrTuerId As String = TuerIDs
        Dim CurrTuernr As String = ""
        Dim d As Dictionary(Of String, PropertyValue)
        Dim pi As Integer = 0
        Dim p As PropertyValue
        Dim i As Integer = 1
        Dim J As Integer = 1
        Dim ZylBesch As New HashSet(Of String)
        Dim KeyBesch As New HashSet(Of String)
        Dim LastTuerId As String = ""
        d = New Dictionary(Of String, PropertyValue)
        Dim SMCategoryAnlage As String = ""
        Dim VersperrbarNamelist As List(Of Integer) = New List(Of Integer)
        ' GewerkIDs that count as lockable in addition to 46 and 47. Objects of these types get
        ' the reset and the "Nein" marker below.
        VersperrbarNamelist = ReturnVersperrbareList()


        ' Before new values arrive, every lockable object receives a Nothing payload.
        ' SMCategoryAnlage is still empty here, so the category key is plain "SMMan".
        If TuerIDs = String.Empty Then
            If XMLDoc.CurrentXMLDoc IsNot Nothing Then
                If XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing Then
                    For Each o As TORTERIOGBase In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                        If o IsNot Nothing Then
                            If o.GewerkID = 47 OrElse o.GewerkID = 46 OrElse VersperrbarNamelist.Contains(o.GewerkID) Then
                                m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan" & SMCategoryAnlage, o.RKVId, Nothing)
                            End If
                        End If
                    Next
                End If
            End If

        Else

            ' Explicit ids get the same Nothing payload, with quotes stripped, e.g. "'A','B'"
            ' gives A and B.
            Dim Arr() As String = Split(TuerIDs, ",", , CompareMethod.Text)
            For n As Integer = 0 To Arr.Length - 1
                Dim TuerId As String = Replace(Arr(n), "'", "")

                If TuerId IsNot Nothing Then
                    m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan" & SMCategoryAnlage, TuerId, Nothing)
                End If
            Next

        End If


        ' Records each door id that already received room info and "SMZylZugew" = "Ja". Door ids
        ' not in it get "Nein" at the end.
        Dim DictZylinderNewProperty As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer) '' extra Wotker Collection, damit EIgenschaft Zylinderzugewiesen sicher einmal gesetzt wird

        SMCategoryAnlage = m_SMCategory
        If dt.Rows.Count > 0 Then
            For Each r As System.Data.DataRow In dt.Rows
                pi += 1
                ' Limit trace: with PublishMaxAnzahl = 3, rows 1 and 2 are processed, and row 3
                ' adds only the "SMMaxCountExceeded" marker and ends the loop.
                If PublishMaxAnzahl > 0 Then
                    If pi >= PublishMaxAnzahl Then
                        p = New PropertyValue("SMMaxCountExceeded", "max. Eigenschaftsanzahl (" & PublishMaxAnzahl.ToString & ") überschritten.", "max. Zuwesiung", SMCategoryAnlage, "", SmMain.p_DataType)
                        d.Add(p.Name, p)
                        Exit For
                    End If
                End If

                ' CurrTuerId is written here, but the rest of this branch keys everything by
                ' tuer_id alone.
                CurrTuerId = r("tuer_id").ToString & "-" & r("anlagenid")

                CurrTuernr = CType(r("tuer_id"), String)

                ' A new door id flushes the previous door's dictionary and resets the per-door
                ' sets and counters. The first row skips this because LastTuerId is still "".
                If LastTuerId <> r("tuer_id").ToString And LastTuerId <> "" Then    ' wenn kein neuer Raum dann alte Properties schreiben

                    m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan" & SMCategoryAnlage, LastTuerId, d)
                    d = New Dictionary(Of String, PropertyValue)
                    ZylBesch.Clear()
                    KeyBesch.Clear()
                    i = 1
                    J = 1
                End If

                ' The category is reassigned only after the flush, so a flushed door is published
                ' under the category of its own last row, not the new one.
                SMCategoryAnlage = m_SMCategory & "_Anlagenname_" & r("anlagenname").ToString

                ' Room info and the "Ja" marker are added only on the first row of each door id.
                ' If rows are not grouped by door and a door recurs later, that later group gets
                ' neither.
                If Not DictZylinderNewProperty.ContainsKey(CurrTuernr) Then     ' dictionary kann nur eindeutige tür nummern beinhalten ==> man muss zu Beginn einmal die Eigenschaft updaten dass der Raum überhaupt ein zugewiesenen Zylinder hat wenn es sogar zugewiesene Zylinder haben sollte

                    DictZylinderNewProperty.Add(CurrTuernr, 0)

                    ' DBNull.ToString yields "", so an empty or NULL column adds no property at
                    ' all.
                    If r("innenrbnr").ToString <> String.Empty Then
                        p = New PropertyValue("RBNR_I", IIf(IsDBNull(r("innenrbnr")), "keine Zuweisung", r("innenrbnr")), "RBNR", "Schlüsselrauminformation (INNEN)", "RBNR", SmMain.p_DataType)
                        d.Add(p.Name, p)
                    End If
                    If r("aussenrbnr").ToString <> String.Empty Then
                        p = New PropertyValue("RBNR_A", IIf(IsDBNull(r("aussenrbnr")), "keine Zuweisung", r("aussenrbnr")), "RBNR", "Schlüsselrauminformation (AUSSEN)", "RBNR", SmMain.p_DataType)
                        d.Add(p.Name, p)
                    End If

                    If r("innentrsnr").ToString <> String.Empty Then
                        p = New PropertyValue("TUERSNR_I", IIf(IsDBNull(r("innentrsnr")), "keine Zuweisung", r("innentrsnr")), "Türschildnr.", "Schlüsselrauminformation (INNEN)", "Türschildnr.", SmMain.p_DataType)
                        d.Add(p.Name, p)
                    End If
                    If r("aussentrsnr").ToString <> String.Empty Then
                        p = New PropertyValue("TUERSNR_A", IIf(IsDBNull(r("aussentrsnr")), "keine Zuweisung", r("aussentrsnr")), "Türschildnr.", "Schlüsselrauminformation (AUSSEN)", "Türschildnr.", SmMain.p_DataType)
                        d.Add(p.Name, p)
                    End If
                    If r("innennutzung").ToString <> String.Empty Then
                        p = New PropertyValue("NUTZUNG_I", IIf(IsDBNull(r("innennutzung")), "keine Zuweisung", r("innennutzung")), "Nutzung", "Schlüsselrauminformation (INNEN)", "Nutzung", SmMain.p_DataType)
                        d.Add(p.Name, p)
                    End If
                    If r("aussennutzung").ToString <> String.Empty Then
                        p = New PropertyValue("NUTZUNG_A", IIf(IsDBNull(r("aussennutzung")), "keine Zuweisung", r("aussennutzung")), "Nutzung", "Schlüsselrauminformation (AUSSEN)", "Nutzung", SmMain.p_DataType)
                        d.Add(p.Name, p)
                    End If
                    If r("zylindersystem").ToString <> String.Empty Then
                        p = New PropertyValue("SMZylSystem", r("zylindersystem"), "Zylindersystem", SMCategoryAnlage, "", SmMain.p_DataType)

                        ' Guarded because d is reused across this first-row block and d.Add throws
                        ' on a duplicate key.
                        If Not d.ContainsKey(p.Name) Then
                            d.Add(p.Name, p)
                        End If
                    End If

                    p = New PropertyValue("SMZylZugew", "Ja", "Zylinder zugewiesen", SMCategoryAnlage, "", SmMain.p_DataType)
                    If Not d.ContainsKey(p.Name) Then
                        d.Add(p.Name, p)
                    End If
                End If

                ' A repeated cylinder number within the same door adds no new cylinder properties.
                ' Only LastTuerId is refreshed.
                If ZylBesch.Contains(r("zylinder_nr").ToString) Then
                    LastTuerId = r("tuer_id").ToString
                Else

                    If Not ZylBesch.Contains(r("zylinder_nr").ToString) Then
                        ZylBesch.Add(r("zylinder_nr").ToString)
                    End If

                    ' A new cylinder starts a fresh key set, so the same key number can be listed
                    ' again under another cylinder.
                    KeyBesch.Clear()
                    LastTuerId = r("tuer_id").ToString


                    ' Property names carry the row counter i plus the category, e.g.
                    ' "Zylinderbesch2Schlüsselmanagement_Anlagenname_X". This keeps them unique
                    ' within one door's dictionary, because i grows on every row.
                    p = New PropertyValue("Zylinderbesch" & i & SMCategoryAnlage, IIf(IsDBNull(r("zyl_name")), "keine Zuweisung", r("zyl_name")), m_ZylNameDesc, SMCategoryAnlage, m_ZylTuerDesc, SmMain.p_DataType)
                    d.Add(p.Name, p)

                    ' Only this name replaces "ü" with "ue" in the category part; the category
                    ' argument itself keeps the umlaut.
                    p = New PropertyValue("Zylindernr" & i & SMCategoryAnlage.Replace("ü", "ue"), IIf(IsDBNull(r("zylinder_nr")), "keine Zuweisung", r("zylinder_nr")), m_ZylName, SMCategoryAnlage, m_ZylTuerDesc, SmMain.p_DataType)
                    d.Add(p.Name, p)

                End If

                ' The key description is added for a key number not yet seen under the current
                ' cylinder, and always when the key number is empty.
                If KeyBesch.Contains(r("schluessel_nr").ToString) = False OrElse r("schluessel_nr").ToString = String.Empty Then


                    p = New PropertyValue("Schlüsselbes" & i & SMCategoryAnlage, IIf(IsDBNull(r("schl_name")), "keine Zuweisung", r("schl_name")), m_KeyNameDesc, SMCategoryAnlage, m_KeyTuerDesc, SmMain.p_DataType)
                    d.Add(p.Name, p)


                    ' The key number itself is recorded and published only when it is not NULL, so
                    ' NULL keys leave KeyBesch unchanged.
                    If Not IsDBNull(r("schluessel_nr")) Then
                        KeyBesch.Add(r("schluessel_nr").ToString)

                        p = New PropertyValue("Schlüssel" & i & SMCategoryAnlage, IIf(IsDBNull(r("schluessel_nr")), "keine Zuweisung", r("schluessel_nr")), m_KeyName, SMCategoryAnlage, m_KeyTuerDesc, SmMain.p_DataType)
                        d.Add(p.Name, p)

                    End If

                End If

                ' Persons are numbered by their own counter J, so "Person1", "Person2" and so on
                ' stay consecutive even when rows without an ident sit in between.
                If Not IsDBNull(r("ident")) Then

                    p = New PropertyValue("Person" & J & SMCategoryAnlage, IIf(IsDBNull(r("ident")), "keine Zuweisung", r("ident")), m_PersDisplayName & " " & J, SMCategoryAnlage, m_PersDesc, SmMain.p_DataType)
                    d.Add(p.Name, p)
                    J = J + 1
                End If

                ' i advances once per processed row, whether or not anything was added for it.
                i = i + 1

            Next


            '--------->ende wo mehrere  anlage zuweisung
        Else
            ' No key rows: with explicit ids, room labels are read directly from the door and
            ' window tables instead. CurrTuerId is TuerIDs with its quotes removed, e.g. "'A','B'"
            ' gives "A,B".
            If Not CurrTuerId = String.Empty Then
                CurrTuerId = CurrTuerId.ToString.Replace("'", "")

                ' Normalises the list into escaped, quoted SQL literals before it is concatenated
                ' into the IN clauses.
                Dim TuerIdInList As String = ToSqlInList(TuerIDs)

                Dim SQL As String = "select RKV_id,ZU_RAUM_INNEN as INNEN,ZU_RAUM_AUSSEN as AUSSEN " & vbCrLf
                SQL += "from qrr_tuer " & vbCrLf
                SQL += " where  rkv_id  in (" & TuerIdInList & ")" & vbCrLf
                SQL += "union all select RKV_id,ZU_RAUM_INNEN as INNEN,ZU_RAUM_AUSSEN as AUSSEN " & vbCrLf
                SQL += "from qrr_fenster " & vbCrLf
                SQL += " where  rkv_id  in (" & TuerIdInList & ")" & vbCrLf

                ' The same union query runs twice. ti is built from the second result and copies
                ' INNEN/AUSSEN into the matching rows of the first, keeping the first RKV_ID
                ' occurrence.
                Dim FenTüt As DataTable = m_ds.RunQuery(SQL)
                Dim FenTüt2 As DataTable = m_ds.RunQuery(SQL)

                Dim ti As New Dictionary(Of String, DataRow)
                For Each r As System.Data.DataRow In FenTüt2.Rows
                    If Not ti.ContainsKey(r("RKV_ID")) Then
                        ti.Add(r("RKV_ID"), r)
                    End If
                Next r

                ' Skips the leading quote and keeps the next 10 characters, e.g.
                ' "'1234567890-001'" gives "1234567890". TuerIDs shorter than 11 characters throws
                ' ArgumentOutOfRangeException.
                Dim TrimmedTID As String = TuerIDs.Substring(1, 10)


                ' Loads every room whose RKV_ID starts with those 10 characters, with quotes
                ' doubled in the literal.
                Dim SQL2 As String = "SELECT * FROM QRR_RAUM WHERE left(rkv_id,10)  = '" & TrimmedTID.Replace("'", "''") & "'"
                Dim Raum As DataTable = m_ds.RunQuery(SQL2)

                Dim ri As New Dictionary(Of String, DataRow)
                For Each r As System.Data.DataRow In Raum.Rows
                    If Not ri.ContainsKey(r("RKV_ID")) Then
                        ri.Add(r("RKV_ID"), r)
                    End If
                Next r

                ' DataRow column lookup by name ignores case, so the later reads of "innenrbnr"
                ' and the like find these columns.
                With FenTüt
                    .Columns.Add("innenRBNR", GetType(String))
                    .Columns.Add("innenTRSNR", GetType(String))
                    .Columns.Add("innenNUTZUNG", GetType(String))
                    .Columns.Add("aussenRBNR", GetType(String))
                    .Columns.Add("aussenTRSNR", GetType(String))
                    .Columns.Add("aussenNUTZUNG", GetType(String))
                End With


                For Each Row As DataRow In FenTüt.Rows

                    If ti.ContainsKey(Row("RKV_ID")) Then
                        Row("INNEN") = ti(Row("RKV_ID"))("INNEN")
                        Row("AUSSEN") = ti(Row("RKV_ID"))("AUSSEN")
                    End If

                    ' The inner room id is looked up among the loaded rooms, and its book number,
                    ' door-sign number and use are copied onto the row. The outer side follows
                    ' below.
                    If ri.ContainsKey(Row("INNEN").ToString) Then
                        Dim TempDr As DataRow = ri(Row("INNEN"))

                        Row("innenRBNR") = TempDr("RAUMBUCHNUMMER")
                        Row("innenTRSNR") = TempDr("TUERSNR")
                        Row("innenNUTZUNG") = TempDr("NUTZUNG")


                    End If

                    If ri.ContainsKey(Row("AUSSEN").ToString) Then
                        Dim TempDr As DataRow = ri(Row("AUSSEN"))

                        Row("aussenRBNR") = TempDr("RAUMBUCHNUMMER")
                        Row("aussenTRSNR") = TempDr("TUERSNR")
                        Row("aussenNUTZUNG") = TempDr("NUTZUNG")

                    End If


                Next

                With d

                    ' CurrTuerId does not change inside this loop, so only the first door/window
                    ' row adds properties. The dictionary entry added here also keeps that id out
                    ' of the later "Nein" pass.
                    For Each r As System.Data.DataRow In FenTüt.Rows
                        If Not DictZylinderNewProperty.ContainsKey(CurrTuerId) Then

                            DictZylinderNewProperty.Add(CurrTuerId, 0)

                            If r("innenrbnr").ToString <> String.Empty Then
                                p = New PropertyValue("RBNR_I", IIf(IsDBNull(r("innenrbnr")), "keine Zuweisung", r("innenrbnr")), "RBNR", "Schlüsselrauminformation (INNEN)", "RBNR", SmMain.p_DataType)
                                d.Add(p.Name, p)
                            End If

                            If r("aussenrbnr").ToString <> String.Empty Then
                                p = New PropertyValue("RBNR_A", IIf(IsDBNull(r("aussenrbnr")), "keine Zuweisung", r("aussenrbnr")), "RBNR", "Schlüsselrauminformation (AUSSEN)", "RBNR", SmMain.p_DataType)
                                d.Add(p.Name, p)
                            End If

                            If r("innentrsnr").ToString <> String.Empty Then
                                p = New PropertyValue("TUERSNR_I", IIf(IsDBNull(r("innentrsnr")), "keine Zuweisung", r("innentrsnr")), "Türschildnr.", "Schlüsselrauminformation (INNEN)", "Türschildnr.", SmMain.p_DataType)
                                d.Add(p.Name, p)
                            End If

                            If r("aussentrsnr").ToString <> String.Empty Then
                                p = New PropertyValue("TUERSNR_A", IIf(IsDBNull(r("aussentrsnr")), "keine Zuweisung", r("aussentrsnr")), "Türschildnr.", "Schlüsselrauminformation (AUSSEN)", "Türschildnr.", SmMain.p_DataType)
                                d.Add(p.Name, p)
                            End If

                            If r("innennutzung").ToString <> String.Empty Then
                                p = New PropertyValue("NUTZUNG_I", IIf(IsDBNull(r("innennutzung")), "keine Zuweisung", r("innennutzung")), "Nutzung", "Schlüsselrauminformation (INNEN)", "Nutzung", SmMain.p_DataType)
                                d.Add(p.Name, p)
                            End If

                            If r("aussennutzung").ToString <> String.Empty Then
                                p = New PropertyValue("NUTZUNG_A", IIf(IsDBNull(r("aussennutzung")), "keine Zuweisung", r("aussennutzung")), "Nutzung", "Schlüsselrauminformation (AUSSEN)", "Nutzung", SmMain.p_DataType)
                                d.Add(p.Name, p)
                            End If


                        End If

                    Next

                End With

            End If
        End If
        ' With no rows and no explicit ids, a single "keine Zuweisung" cylinder entry is produced.
        If dt.Rows.Count = 0 Then
            If TuerIDs = String.Empty Then
                p = New PropertyValue("Zylindername", "keine Zuweisung", m_ZylName, SMCategoryAnlage, m_ZylTuerDesc, SmMain.p_DataType)
                d.Add(p.Name, p)
            End If
        End If


        ' Final flush for the last door. With no processed rows, LastTuerId is still "", so the
        ' batch goes out with an empty id.
        m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan" & SMCategoryAnlage, LastTuerId, d)

        If TuerIDs = String.Empty Then
            If XMLDoc.CurrentXMLDoc IsNot Nothing Then
                If XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing Then
                    For Each o As TORTERIOGBase In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                        If o IsNot Nothing Then
                            'Wenn kein Zylinderzugewiesen dann Eigenschaft setzen
                            If o.GewerkID = 47 OrElse o.GewerkID = 46 OrElse VersperrbarNamelist.Contains(o.GewerkID) Then
                                ' Lockable objects whose RKVId never appeared as a tuer_id key get
                                ' a separate one-property batch with "SMZylZugew" = "Nein", under
                                ' the last row's category.
                                If Not DictZylinderNewProperty.ContainsKey(o.RKVId) Then

                                    d = New Dictionary(Of String, PropertyValue)
                                    p = New PropertyValue("SMZylZugew", "Nein", "Zylinder zugewiesen", SMCategoryAnlage, "", SmMain.p_DataType) 'Eigenschaft updaten, da raum keine zugewiesenen Zylinder hat
                                    d.Add(p.Name, p)

                                    m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan" & SMCategoryAnlage, o.RKVId, d)

                                End If
                            End If
                        End If
                    Next
                End If
            End If

        Else

            ' Same "Nein" pass for explicit ids, matched against the dictionary with their quotes
            ' removed.
            Dim Arr() As String = Split(TuerIDs, ",", , CompareMethod.Text)
            For n As Integer = 0 To Arr.Length - 1
                Dim TuerId As String = Replace(Arr(n), "'", "")

                If TuerId IsNot Nothing Then

                    If Not DictZylinderNewProperty.ContainsKey(TuerId) Then

                        d = New Dictionary(Of String, PropertyValue)
                        p = New PropertyValue("SMZylZugew", "Nein", "Zylinder zugewiesen", SMCategoryAnlage, "", SmMain.p_DataType) 'Eigenschaft updaten, da raum keine zugewiesenen Zylinder hat
                        d.Add(p.Name, p)

                        m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan" & SMCategoryAnlage, TuerId, d)

                    End If
                End If
            Next

        End If


    End Sub

    ''' <summary>
    ''' Resolves the floor ids as an SQL IN list and runs both grouping passes over one key table.
    ''' It then sends a colouring notification. Errors are shown, not rethrown.
    ''' </summary>
    Public Sub PublishAllInfo(ByVal SAID As Integer, ByVal PublishMaxAnzahl As Integer, ByVal Doc As XMLDoc)
        Try
            Dim Ids As String = Common.ObjectKeyProvider.GetFloorIds_FromROOMs_SQLIn(Doc)
            ' Fallback when the rooms yield no floor ids: the FMS tree node for the document's DWF
            ' path is used if its ClassId is 10. A 10-character id gets "-000" appended, e.g.
            ' 1234567890 gives '1234567890-000'.
            If Ids = String.Empty Then
                Dim dwfPath As String = FMCommon.GetDWFPath(Doc.XMLPath)
                Dim obj As BLL.FmsTreeNodes.cFMSTreeNode = TryCast(PlugInManager.Instance.QueryInformation("dwf_node:" & dwfPath, "FMS Baum", "SMMain"), BLL.FmsTreeNodes.cFMSTreeNode)
                If obj IsNot Nothing AndAlso obj.ClassId = 10 Then
                    Ids = "'" & obj.RKVId & If(obj.RKVId.Length = 10, "-000'", "'")
                End If
            End If
            If Ids <> String.Empty Then
                ' A session value stored under the key "True" is set to False for the duration of
                ' publishing. It is restored after the Try block, so it returns to True even when
                ' an exception was caught.
                SessionService.Set(CStr(True), False)
                Dim DT As DataTable = FMSchluessel.SelectSchluesselZuRaum(m_ds, SAID, "", Ids, True)
                ' Door pass over all lockable objects of the current drawing; the empty id string
                ' selects that mode.
                PublishInfo(DT, "", PublishMaxAnzahl)
                'TuerIds
                Dim dictRaum As Dictionary(Of String, DataRow) = FMSchluessel.SelectInnenAussenRkvIdDict(m_ds, Ids)
                Dim strRaume As String = ""
                ' Builds the quoted room list, e.g. keys A and B give "'A','B',", and the trailing
                ' comma is then trimmed.
                For Each rkvid As String In dictRaum.Keys
                    strRaume += "'" & rkvid & "',"
                Next
                strRaume = strRaume.TrimEnd(",")
                PublishInfoRaum(DT, strRaume, PublishMaxAnzahl)
            End If
            ' Sent after both passes, with no object id and no data.
            m_PManager.PublishInformation("Eigenschaftenfärbung", "SMMan", Nothing, Nothing)
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMDataProvider), "Fehler beim Publizieren der Eigenschaften! (Schlüsselmanagement)" & vbCrLf & ex.Message, ex)
        End Try
        SessionService.Set(CStr(True), True)
    End Sub

    ''' <summary>
    ''' Room-level counterpart of PublishInfo. It groups rows by the "innen" column instead of
    ''' tuer_id and flushes each room's dictionary when that id changes. Rows must therefore be
    ''' ordered by inner room id.
    ''' </summary>
    Public Sub PublishInfoRaum(ByVal dt As DataTable, ByVal TuerIDs As String, ByVal PublishMaxAnzahl As Integer)
        Dim CurrTuerId As String = ""
        Dim d As Dictionary(Of String, PropertyValue)
        Dim p As PropertyValue
        Dim pi As Integer = 0
        Dim i As Integer = 1
        Dim J As Integer = 1
        Dim ZylBesch As New HashSet(Of String)
        Dim KeyBesch As New HashSet(Of String)
        Dim SMCategoryRaum As String = ""
        d = New Dictionary(Of String, PropertyValue)

        If XMLDoc.CurrentXMLDoc IsNot Nothing Then
            If XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing Then
                For Each o As TORTERIOGBase In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                    If o IsNot Nothing Then
                        ' Only GewerkID 49 objects receive the initial Nothing payload here, again
                        ' under the plain "SMMan" category.
                        If o.GewerkID = 49 Then
                            m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan" & SMCategoryRaum, o.RKVId, Nothing)
                        End If
                    End If
                Next
            End If
        End If

        Dim DictZylinderNewPropertyRaum As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer) '' extra Wotker Collection, damit EIgenschaft Zylinderzugewiesen sicher einmal gesetzt wird
        Dim DictZylinderNewPropertyRaumzaehler As Integer = 0
        ' The whole room list string is sent as the object id with an empty dictionary. d is then
        ' replaced, so this empty instance is not filled later.
        m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan" & SMCategoryRaum, TuerIDs, d)
        d = New Dictionary(Of String, PropertyValue)
        SMCategoryRaum = m_SMCategory
        For Each r As System.Data.DataRow In dt.Rows
            pi = pi + 1
            ' Same limit rule as PublishInfo, but no marker property is added: with a limit of 3,
            ' only rows 1 and 2 are processed.
            If PublishMaxAnzahl > 0 Then
                If pi >= PublishMaxAnzahl Then
                    Exit For
                End If
            End If
            ' Rows without an inner room id are skipped entirely, yet they still count toward the
            ' limit, because pi has already been incremented.
            If r("innen").ToString <> String.Empty Then
                DictZylinderNewPropertyRaumzaehler += 1

                ' A change of inner room flushes the previous room's dictionary under the category
                ' of its last row, then resets the counters and sets.
                If CurrTuerId <> r("innen").ToString And CurrTuerId <> "" Then    ' wenn kein neuer Raum dann alte Properties schreiben

                    m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan" & SMCategoryRaum, CurrTuerId, d)
                    d = New Dictionary(Of String, PropertyValue)

                    DictZylinderNewPropertyRaumzaehler = 0

                    J = 1
                    i = 1
                    ZylBesch.Clear()
                    KeyBesch.Clear()
                End If

                SMCategoryRaum = m_SMCategory & "_Anlagenname_" & r("anlagenname").ToString

                CurrTuerId = r("innen").ToString


                ' A cylinder already seen for this room adds nothing; its key and person rows are
                ' still handled below.
                If ZylBesch.Contains(r("zylinder_nr").ToString) Then
                    Dim Z As String = r("zylinder_nr").ToString
                Else

                    If Not ZylBesch.Contains(r("zylinder_nr").ToString) Then
                        ZylBesch.Add(r("zylinder_nr").ToString)
                    End If

                    KeyBesch.Clear()

                    Dim Z As String = r("zylinder_nr").ToString

                    p = New PropertyValue("Zylinderbesch" & i & SMCategoryRaum, IIf(IsDBNull(r("zyl_name")), "keine Zuweisung", r("zyl_name")), m_ZylNameDesc, SMCategoryRaum, m_ZylTuerDesc, SmMain.p_DataType)
                    d.Add(p.Name, p)

                    p = New PropertyValue("Zylindernr" & i & SMCategoryRaum.Replace("ü", "ue"), IIf(IsDBNull(r("zylinder_nr")), "keine Zuweisung", r("zylinder_nr")), m_ZylName, SMCategoryRaum, m_ZylTuerDesc, SmMain.p_DataType)
                    d.Add(p.Name, p)

                End If


                ' Unlike PublishInfo, the key number is published even when NULL, as "keine
                ' Zuweisung". An empty number is added to KeyBesch as "".
                If KeyBesch.Contains(r("schluessel_nr").ToString) = False OrElse r("schluessel_nr").ToString = String.Empty Then

                    p = New PropertyValue("Schlüsselbes" & i & SMCategoryRaum, IIf(IsDBNull(r("schl_name")), "keine Zuweisung", r("schl_name")), m_KeyNameDesc, SMCategoryRaum, m_KeyTuerDesc, SmMain.p_DataType)
                    d.Add(p.Name, p)
                    If KeyBesch.Contains(r("schluessel_nr").ToString) = False Then
                        KeyBesch.Add(r("schluessel_nr").ToString)
                    End If


                    p = New PropertyValue("Schlüssel" & i & SMCategoryRaum, IIf(IsDBNull(r("schluessel_nr")), "keine Zuweisung", r("schluessel_nr")), m_KeyName, SMCategoryRaum, m_KeyTuerDesc, SmMain.p_DataType)
                    d.Add(p.Name, p)

                End If

                If Not IsDBNull(r("ident")) Then

                    p = New PropertyValue("Person" & J & SMCategoryRaum, IIf(IsDBNull(r("ident")), "keine Zuweisung", r("ident")), m_PersDisplayName & " " & J, SMCategoryRaum, m_PersDesc, SmMain.p_DataType)
                    d.Add(p.Name, p)
                    J = J + 1
                End If

                i = i + 1
            End If
        Next

        ' With no rows, an explicit list is published as the RBNR_I value itself; otherwise a
        ' "keine Zuweisung" cylinder entry is produced.
        If dt.Rows.Count = 0 Then
            If TuerIDs <> String.Empty Then
                p = New PropertyValue("RBNR_I", IIf(IsDBNull(TuerIDs), "keine Zuweisung", TuerIDs), "RBNR", "Schlüsselrauminformation (INNEN)", "RBNR", SmMain.p_DataType)
                d.Add(p.Name, p)
            Else
                p = New PropertyValue("Zylindername", "keine Zuweisung", m_ZylName, SMCategoryRaum, m_ZylTuerDesc, SmMain.p_DataType)
                d.Add(p.Name, p)
            End If
        End If

        ' Final flush for the last inner room. If no row had an inner id, CurrTuerId is "" and the
        ' batch is sent with an empty id.
        m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "SMMan" & SMCategoryRaum, CurrTuerId, d)

        m_PManager.PublishInformation("Eigenschaftenfärbung", "SMMan" & SMCategoryRaum, Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Splits a comma list, trims spaces and surrounding quotes from each item, doubles any inner
    ''' quote and re-quotes it, e.g. " 'A', B" gives "'A','B'". An empty input yields "''".
    ''' </summary>
    Private Function ToSqlInList(ByVal ids As String) As String
        Dim parts As New List(Of String)
        For Each item As String In Split(ids, ",", , CompareMethod.Text)
            parts.Add("'" & item.Trim().Trim("'"c).Replace("'", "''") & "'")
        Next
        Return String.Join(",", parts)
    End Function

    ''' <summary>
    ''' Parses the fixed list of extra lockable GewerkIDs into integers. It logs and returns Nothing
    ''' if parsing fails.
    ''' </summary>
    Public Function ReturnVersperrbareList() As List(Of Integer)
        Try


            Dim VersperrbareZahlliste As String() = "51,63,127,4001".ToString.Split(",")
            Dim VersperrbareList As List(Of Integer) = New List(Of Integer)

            ' Each string is converted to Integer implicitly by the For Each element type.
            For Each VersperrbareZahl As Integer In VersperrbareZahlliste
                VersperrbareList.Add(VersperrbareZahl)
            Next
            Return VersperrbareList
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMDataProvider), " " & vbCrLf & ex.Message, ex)
            Return Nothing
        End Try

    End Function

    Public Function QueryData(ByVal Doc As XMLDoc) As Object Implements IElementsDataProvider.QueryData

    End Function

    Public ReadOnly Property SupportsPublishDataByData() As Boolean Implements IElementsDataProvider.SupportsPublishDataByData
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only the document-based and publish-all paths are advertised; publishing from a data list
    ''' and querying are reported as unsupported.
    ''' </summary>
    Public ReadOnly Property SupportsPublishDataByDoc() As Boolean Implements IElementsDataProvider.SupportsPublishDataByDoc
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsPulishAll() As Boolean Implements IElementsDataProvider.SupportsPulishAll
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsQuery() As Boolean Implements IElementsDataProvider.SupportsQuery
        Get
            Return False
        End Get
    End Property
End Class

End Namespace
