Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL.Documents.Signing

''' <summary>
''' Windows Forms report window for key handover, return, defect-return and loss confirmations. The
''' constructor only stores its arguments. All database reads, report layout selection, parameter
''' setup and the optional signing request happen in the Load handler.
''' </summary>
Public Class Bestaetigung
    Private m_datasource As TORTERIODataSource
    ''' <summary>
    ''' Holds person number(s), firm id or assignment ids, depending on the confirmation type. The
    ''' return and loss branch splits it at commas as assignment ids and then overwrites it with the
    ''' person numbers it collected. GetNamePersonFirma and CreateSigningRequest then read that
    ''' overwritten value.
    ''' </summary>
    Private m_pnr As String
    ''' <summary>
    ''' Key number text. The cylinder query and the signing description use it. Whether it already
    ''' carries single quotes decides how it is embedded in the cylinder filter.
    ''' </summary>
    Private m_KeyNr As String
    ''' <summary>
    ''' Locking system id, or a comma-separated list of ids. It is inlined into IN(...) clauses, so
    ''' a list works where it appears inside IN.
    ''' </summary>
    Private m_AktuelleSAId As String
    Private m_Datum As Date
    Private m_Bestaetigung As String
    ''' <summary>
    ''' Maps an assignment id, with quotes removed, to how many times the return branch repeats its
    ''' row lookup for that id.
    ''' </summary>
    Private m_Dic As Dictionary(Of String, String) = New Dictionary(Of String, String)
    Private m_KeyAnzahlAusgabe As Integer
    ''' <summary>
    ''' Assignment ids for the issue confirmation. Each id is looked up on its own, and the rows are
    ''' grouped by key number.
    ''' </summary>
    Private m_ListOfAutoids As List(Of String) = New List(Of String)
    Private m_ISFirma As Boolean = False
    Private m_ShowZuweisungTable As Boolean
    ''' <summary>
    ''' Comma-separated assignment ids used by the "... Person" confirmation types. The cylinder
    ''' query also reuses them as typed parameters.
    ''' </summary>
    Private m_KeyOrPnr As String = ""
    ''' <summary>
    ''' Request id returned by CreateSigningRequest. WaitForSignature is started with it.
    ''' </summary>
    Private m_SigneeId As System.Nullable(Of Guid) = Nothing

    ''' <summary>
    ''' Public flag read after the signing request is created. Only when it is True does the form
    ''' start polling for the finished signature.
    ''' </summary>
    Public WaitingForSignature As Boolean = False

    ''' <summary>
    ''' Does no database work here; everything is deferred to Load. When the optional collections
    ''' are omitted, the assignments below replace the fields' initial empty collections with
    ''' Nothing. That is why the issue branch checks the id list for Nothing before using it.
    ''' </summary>
    Public Sub New(Bestaetigung As String, pnr As String, KeyNr As String, Datasource As TORTERIODataSource, AktuelleSAId As String, Datum As Date, Optional tDic As Dictionary(Of String, String) = Nothing, Optional tKeyOrPnr As String = "", Optional KeyAnzahlAusgabe As Integer = 1, Optional ListOfAutoidsKey As List(Of String) = Nothing _
                   , Optional IsFirma As Boolean = False, Optional ShowZuweisungTable As Boolean = False)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_datasource = Datasource
        m_Bestaetigung = Bestaetigung
        m_pnr = pnr
        m_KeyNr = KeyNr
        m_AktuelleSAId = AktuelleSAId
        m_Datum = Datum
        m_Dic = tDic
        m_KeyOrPnr = tKeyOrPnr
        m_KeyAnzahlAusgabe = KeyAnzahlAusgabe
        m_ListOfAutoids = ListOfAutoidsKey
        m_ISFirma = IsFirma
        m_ShowZuweisungTable = ShowZuweisungTable
    End Sub
    ''' <summary>
    ''' First tries the value as a person number and returns that person's IDENT. If no row is
    ''' found, it tries it as a firm AutoID and returns the firm name. If neither matches, it
    ''' returns an empty string. Single quotes are stripped first, so a value passed as "'0012345'"
    ''' is searched as 0012345 in both lookups.
    ''' </summary>
    Private Function GetNamePersonFirma() As String
        Dim strSQL As String
        Dim tPNR As String = m_pnr.Replace("'", "")
        Dim obj As Object
        strSQL = "Select IDENT from T_FMS_PERSON WHERE PNR IN ('" & tPNR & "')"

        obj = m_datasource.GetValue(strSQL)
        If Not obj Is Nothing Then
            Return obj.ToString
        Else
            strSQL = "Select FIRMA from T_FIRMENVERWALTUNG Where AutoID = '" & tPNR & "'"
            obj = m_datasource.GetValue(strSQL)

            If Not obj Is Nothing Then
                Return obj.ToString

            Else
                Return ""
            End If
        End If
    End Function
    ''' <summary>
    ''' Load runs as Async Sub, so the form does not wait for it. Order matters here. The data table
    ''' must be filled and both report data sources registered before SetParameters and
    ''' RefreshReport. Rendering must have happened before CreateSigningRequest, because the request
    ''' renders the live LocalReport to PDF. Any exception along the way ends in the message box
    ''' below.
    ''' </summary>
    Private Async Sub SMBestaetigung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Dim ListOfReportPars As New List(Of Microsoft.Reporting.WinForms.ReportParameter)()


            Dim dt As New DataTable
            Dim ZuweisungIds As String() = Nothing
            ' Blank forms need no database access. They get one placeholder row that fills every
            ' column except Nummer with the literal text "vier", so the layout has a row to print.
            If m_Bestaetigung = "LeereAusgabe" OrElse m_Bestaetigung = "LeereRückgabe" Then
                dt.Columns.Add("Nummer")
                dt.Columns.Add("NummerOhneAnzahl")
                dt.Columns.Add("name")
                dt.Columns.Add("ArtMehrfach")
                dt.Columns.Add("pnr")
                dt.Columns.Add("ident")
                dt.Columns.Add("dstnrk")
                dt.Columns.Add("Anmerkung")
                dt.Columns.Add("Organisation")
                dt.Columns.Add("Email")
                dt.Columns.Add("ANLAGEN_ID")
                dt.Columns.Add("ANLAGEN_NAME")
                dt.Columns.Add("Adresse")
                dt.Columns.Add("Wirtschaftskoerper")
                dt.Columns.Add("LIEGID")
                Dim dr As DataRow = dt.NewRow
                dr("NummerOhneAnzahl") = "vier"
                dr("Name") = "vier"
                dr("ArtMehrfach") = "vier"
                dr("pnr") = "vier"
                dr("ident") = "vier"
                dr("dstnrk") = "vier"
                dr("Anmerkung") = "vier"
                dr("Organisation") = "vier"
                dr("Email") = "vier"
                dr("ANLAGEN_ID") = "vier"
                dr("ANLAGEN_NAME") = "vier"
                dr("Adresse") = "vier"
                dr("Wirtschaftskoerper") = "vier"
                dr("LIEGID") = "vier"
                dt.Rows.Add(dr)
            Else
                ' Opened only for the data-driven types. It is closed explicitly before
                ' SetParameters and again in Finally, so each exit path releases it.
                m_datasource.OpenConnection()
                Dim sqlstring As String
                sqlstring = ""
                ' Issue confirmation. It adds an Anzahl column and makes NummerOhneAnzahl the
                ' primary key, so a repeated key number can be located with Rows.Find and counted
                ' up instead of being added twice.
                If m_Bestaetigung = "Ausgabebestätigung" Then
                    dt.Columns.Add("Nummer")
                    dt.Columns.Add("NummerOhneAnzahl")
                    dt.Columns.Add("name")
                    dt.Columns.Add("ArtMehrfach")
                    dt.Columns.Add("pnr")
                    dt.Columns.Add("ident")
                    dt.Columns.Add("dstnrk")
                    dt.Columns.Add("Anmerkung")
                    dt.Columns.Add("Organisation")
                    dt.Columns.Add("Email")
                    dt.Columns.Add("ANLAGEN_ID")
                    dt.Columns.Add("ANLAGEN_NAME")
                    dt.Columns.Add("Adresse")
                    dt.Columns.Add("Wirtschaftskoerper")
                    dt.Columns.Add("LIEGID")
                    dt.Columns.Add("Anzahl")
                    dt.PrimaryKey = New DataColumn() {dt.Columns("NummerOhneAnzahl")}
                    ' With no id list the table keeps its columns but has no rows.
                    If m_ListOfAutoids IsNot Nothing Then
                        Dim DicNumberCount As Dictionary(Of String, Int32)
                        DicNumberCount = New Dictionary(Of String, Integer)
                        'Prüfen ob Schlüssel doppelt vorhanden sind
                        For i As Integer = 0 To m_ListOfAutoids.Count - 1
                            ' First pass: counts how many of the given assignments share each
                            ' displayed key number. The number is SCHLUESSEL_NR alone when the sub
                            ' number is empty or NULL, otherwise "NR - SUBNR". For example, NR A12
                            ' with sub number 3 gives "A12 - 3". Each query is restricted to the
                            ' person (semicolons removed) or the firm in m_pnr.
                            Dim strAnzahl As String = "select  CAse when len(SCHLUESSEL_UNTERNR) = 0 or schluessel_unternr is null then SCHLUESSEL_NR else IsNull(SCHLUESSEL_NR,'') + ' - ' + IsNull(SCHLUESSEL_UNTERNR,'') end as schluessel_nr, ANLAGEN_ID" & vbCrLf
                            strAnzahl &= " from T_SCHLM_ZUWEISUNG_PERSONAL " & vbCrLf
                            If Not m_ISFirma Then
                                strAnzahl &= "where id=" & m_ListOfAutoids(i) & " and Personal_id='" & m_pnr.ToString.Replace(";", "") & "'" & vbCrLf

                            Else
                                strAnzahl &= "where id=" & m_ListOfAutoids(i) & " and firmenid='" & m_pnr & "'" & vbCrLf

                            End If
                            Dim dt2 As DataTable = m_datasource.RunQuery(strAnzahl)
                            ' An id that matches no assignment for this person or firm is simply
                            ' not counted.
                            If dt2.Rows.Count > 0 Then
                                ' Increments by removing and re-adding the entry. Three ids that
                                ' all resolve to "A12" leave the count at 1, then 2, then 3.
                                If DicNumberCount.ContainsKey(dt2.Rows(0)("schluessel_nr")) Then
                                    Dim tCount As Integer = DicNumberCount.Item(dt2.Rows(0)("schluessel_nr"))
                                    DicNumberCount.Remove(dt2.Rows(0)("schluessel_nr"))
                                    DicNumberCount.Add(dt2.Rows(0)("schluessel_nr"), tCount + 1)
                                Else
                                    DicNumberCount.Add(dt2.Rows(0)("schluessel_nr"), 1)
                                End If
                            End If

                        Next
                        ' Second pass: builds at most one report row per distinct key number.
                        ' ListOfKeynumbers records which numbers already have a row.
                        Dim ListOfKeynumbers As New List(Of String)
                        For i2 As Integer = 0 To m_ListOfAutoids.Count - 1
                            Dim dtr As DataRow
                            dtr = dt.NewRow
                            ' The number expression repeats the first pass's CASE, so the "nummer"
                            ' read here matches the keys stored in DicNumberCount. The key table
                            ' is joined to the assignment, the locking system, the property and
                            ' the history row of this assignment.
                            sqlstring = "select distinct case when len(sp.SCHLUESSEL_UNTERNR) = 0 or SCHLUESSEL_UNTERNR is null then  ss.schluessel_nr else  IsNull(ss.SCHLUESSEL_NR,'') + ' - ' + IsNull(sp.SCHLUESSEL_UNTERNR,'') end  as nummer, isnull(ss.schl_name,'') + ' ' + isnull(ss.Schluesselbeschreibung,'') as name, " & vbCrLf
                            sqlstring &= " case when len(sp.SCHLUESSEL_UNTERNR) = 0 or SCHLUESSEL_UNTERNR is null then  ss.schluessel_nr else  IsNull(ss.SCHLUESSEL_NR,'') + ' - ' + IsNull(sp.SCHLUESSEL_UNTERNR,'') end  as NummerOhneAnzahl," & vbCrLf
                            sqlstring &= " case when ss.art is null then '' else ss.ART end +   " & vbCrLf
                            sqlstring &= "case when ss.ART is null then '' else ' / ' end + case when ss.MEHRFACH is null then '' else ss.mehrfach end as ArtMehrfach,  " & vbCrLf
                            ' The address is built as postal code, town, comma, street and house
                            ' number. A NULL in any part makes the whole address NULL under
                            ' standard string concatenation.
                            sqlstring &= "sp.ANLAGEN_ID, an.NAME as ANLAGEN_NAME, lieg.plz + ' '  + lieg.Ort +', '+ lieg.Strasse + ' ' + lieg.Hausnr as Adresse,lieg.Wirtschaftskoerper, lieg.LIEGID,  " & vbCrLf
                            ' Persons contribute person number, IDENT, service key, organisation
                            ' and e-mail. Firms map AutoId and firm name into the pnr and ident
                            ' columns and leave dstnrk empty.
                            If Not m_ISFirma Then
                                sqlstring &= "ipa.pnr, ipa.ident, ipa.dstnrk, ORGBEZ, MitErw.Email " & vbCrLf
                            Else
                                sqlstring &= "firm.AutoId as pnr, firm.firma as ident,'' as dstnrk" & vbCrLf
                            End If
                            sqlstring &= ",his.NewValue as Anmerkung, sp.ANLAGEN_ID" & vbCrLf
                            sqlstring &= "from t_schlm_schluessel as ss  " & vbCrLf
                            sqlstring &= "left join T_SCHLM_ZUWEISUNG_PERSONAL as sp on (ss.SCHLUESSEL_NR=sp.SCHLUESSEL_NR and ss.ANLAGEN_ID=sp.anlagen_id)  " & vbCrLf
                            sqlstring &= "left join T_SCHLM_ANLAGE as an on an.ID = sp.ANLAGEN_ID  " & vbCrLf
                            sqlstring &= "left join T_LIEGENSCHAFT as lieg on lieg.LIEGID = an.LIEG_ID  " & vbCrLf

                            If Not m_ISFirma Then
                                sqlstring &= "left join t_fms_person as ipa on sp.PERSONAL_ID=ipa.pnr  " & vbCrLf
                                ' The employee view is matched by left-padding its Id with zeros
                                ' to seven characters. For example, Id 4711 becomes 0004711 and is
                                ' compared with PERSONAL_ID.
                                sqlstring &= "left join T_telvz_vwMitarbeiterErw as MitErw on sp.PERSONAL_ID= right('0000000' + isnull(MitErw.Id,''),7) " & vbCrLf
                            Else
                                sqlstring &= "left join T_FIRMENVERWALTUNG firm on firm.AutoId = sp.firmenid" & vbCrLf
                            End If

                            sqlstring &= "left join T_SCHLM_HISTORIE his on his.SchluesselAutoid = sp.id" & vbCrLf
                            sqlstring &= "where sp.id=" & m_ListOfAutoids(i2) & vbCrLf
                            If Not m_ISFirma Then
                                sqlstring &= "and sp.personal_id='" & m_pnr.ToString.Replace(";", "") & "'"
                            Else
                                sqlstring &= "and sp.firmenid='" & m_pnr & "'"
                            End If
                            ' GetFirstRow takes only the first result row, so several history rows
                            ' for one assignment still produce one entry. If no row comes back,
                            ' the id is skipped.
                            Dim dr As DataRow = m_datasource.GetFirstRow(sqlstring)
                            If Not dr Is Nothing Then
                                ' On the first occurrence of a key number, the label shows the
                                ' first-pass total, for example "A12 (Anzahl:3)", while the Anzahl
                                ' column starts at 1.
                                If Not ListOfKeynumbers.Contains(dr("nummer")) Then
                                    If DicNumberCount(dr("nummer")) > 1 Then
                                        dtr("Nummer") = dr("nummer") & " (Anzahl:" & DicNumberCount(dr("nummer")) & ")"
                                    Else
                                        dtr("Nummer") = dr("nummer") & " (Anzahl:" & DicNumberCount(dr("nummer")) & ")"
                                    End If
                                    dtr("NummerOhneAnzahl") = dr("NummerOhneAnzahl")
                                    dtr("Name") = dr("name")
                                    dtr("ArtMehrfach") = dr("artmehrfach")
                                    dtr("pnr") = dr("pnr")
                                    dtr("ident") = dr("ident")
                                    dtr("dstnrk") = dr("dstnrk")
                                    dtr("Anmerkung") = dr("anmerkung")
                                    dtr("ANLAGEN_ID") = dr("ANLAGEN_ID")
                                    dtr("ANLAGEN_NAME") = dr("ANLAGEN_NAME")
                                    dtr("Adresse") = dr("Adresse")
                                    dtr("Wirtschaftskoerper") = dr("Wirtschaftskoerper")
                                    dtr("LIEGID") = dr("LIEGID")
                                    dtr("Anzahl") = 1
                                    ' Only the person query selects OrgBez and Email. For firms
                                    ' these two columns stay empty.
                                    If Not m_ISFirma Then
                                        dtr("Organisation") = dr("OrgBez")
                                        dtr("Email") = dr("Email")
                                    End If
                                    dt.Rows.Add(dtr)
                                    ListOfKeynumbers.Add(dr("nummer"))
                                Else
                                    ' On a repeat occurrence, the existing row is found through
                                    ' the primary key, its Anzahl is raised by one and the label
                                    ' is rewritten from that running value. For three assignments
                                    ' of "A12" the label ends as "A12 (Anzahl:3)".
                                    Dim drBearb As DataRow
                                    drBearb = dt.Rows.Find(dr("nummer"))
                                    drBearb("Anzahl") += 1
                                    drBearb("Nummer") = dr("nummer") & " (Anzahl:" & drBearb("Anzahl") & ")"
                                End If

                            End If
                        Next
                    End If
                ElseIf m_Bestaetigung = "Rückgabebestätigung" OrElse m_Bestaetigung = "Rückgabebestätigung(Defekt)" OrElse m_Bestaetigung = "Verlustbestätigung" Then
                    ' Return, defect-return and loss confirmations. Here m_pnr holds
                    ' comma-separated assignment ids, not person numbers. This table has no Anzahl
                    ' column and no primary key.
                    dt.Columns.Add("Nummer")
                    dt.Columns.Add("NummerOhneAnzahl")
                    dt.Columns.Add("name")
                    dt.Columns.Add("ArtMehrfach")
                    dt.Columns.Add("pnr")
                    dt.Columns.Add("ident")
                    dt.Columns.Add("dstnrk")
                    dt.Columns.Add("Anmerkung")
                    dt.Columns.Add("Organisation")
                    dt.Columns.Add("Email")
                    dt.Columns.Add("ANLAGEN_ID")
                    dt.Columns.Add("ANLAGEN_NAME")
                    dt.Columns.Add("Adresse")
                    dt.Columns.Add("Wirtschaftskoerper")
                    dt.Columns.Add("LIEGID")

                    Dim sPersonen As String() = m_pnr.ToString.Split(",")
                    Dim DicNumberCount As Dictionary(Of String, Int32)
                    DicNumberCount = New Dictionary(Of String, Integer)
                    ' Counting pass per assignment id without a person or firm filter. Rows(0)
                    ' requires every id to exist; otherwise the access throws and the Catch
                    ' reports it.
                    For i As Integer = 0 To sPersonen.Length - 1
                        Dim strAnzahl As String = ""
                        strAnzahl &= "select  CAse when len(SCHLUESSEL_UNTERNR) = 0  or SCHLUESSEL_UNTERNR is null then SCHLUESSEL_NR else SCHLUESSEL_NR + ' - ' + SCHLUESSEL_UNTERNR end as schluessel_nr" & vbCrLf
                        strAnzahl &= " from T_SCHLM_ZUWEISUNG_PERSONAL where id=" & sPersonen(i)
                        Dim dt2 As DataTable = m_datasource.RunQuery(strAnzahl)
                        ' The lookup uses ToString while the following Add calls pass the raw
                        ' field value. This keeps the dictionary keyed by the displayed number
                        ' text.
                        If DicNumberCount.ContainsKey(dt2.Rows(0)("schluessel_nr").ToString) Then
                            Dim tCount As Integer = DicNumberCount.Item(dt2.Rows(0)("schluessel_nr"))
                            DicNumberCount.Remove(dt2.Rows(0)("schluessel_nr"))
                            DicNumberCount.Add(dt2.Rows(0)("schluessel_nr"), tCount + 1)
                        Else
                            DicNumberCount.Add(dt2.Rows(0)("schluessel_nr"), 1)
                        End If
                    Next
                    Dim ListOfKeynumbers As New List(Of String)
                    Dim tmpPnr As String = ""
                    'Prüfen ob Schlüssel doppelt vorhanden sind
                    For j As Integer = 0 To sPersonen.Length - 1
                        ' The repeat count comes from m_Dic, keyed by the id with its single
                        ' quotes removed. A missing key throws into the Catch. ListOfKeynumbers
                        ' blocks duplicates, so extra repetitions for the same id add no further
                        ' rows.
                        For n As Integer = 0 To m_Dic(sPersonen(j).Replace("'", "")) - 1
                            Dim dtr As DataRow
                            dtr = dt.NewRow
                            sqlstring = ""
                            sqlstring &= " select distinct case when len(sp.SCHLUESSEL_UNTERNR) = 0 or SCHLUESSEL_UNTERNR is null  then  ss.schluessel_nr else  ss.SCHLUESSEL_NR + ' - ' + sp.SCHLUESSEL_UNTERNR  end  as nummer, isnull(ss.schl_name,'') + ' ' + isnull(ss.Schluesselbeschreibung,'') as name, " & vbCrLf
                            sqlstring &= "case when len(sp.SCHLUESSEL_UNTERNR) = 0 or SCHLUESSEL_UNTERNR is null  then  ss.schluessel_nr else  ss.SCHLUESSEL_NR + ' - ' + sp.SCHLUESSEL_UNTERNR  end  as nummerOhneAnzahl," & vbCrLf
                            sqlstring &= " case when ss.art is null then '' else ss.ART end +   " & vbCrLf
                            sqlstring &= "case when ss.ART is null then '' else ' / ' end + case when ss.MEHRFACH is null then '' else ss.mehrfach end as ArtMehrfach,  " & vbCrLf
                            ' Either a person or a firm holds the assignment. ISNULL takes the
                            ' person's number and IDENT when a person row joined, and otherwise
                            ' the firm's AutoId and name.
                            sqlstring &= "  isnull(ipa.pnr,firma.AutoId) as pnr, isnull(ipa.ident,firma.Firma) as ident, ipa.dstnrk,  " & vbCrLf
                            sqlstring &= "sp.ANLAGEN_ID, an.NAME as ANLAGEN_NAME, lieg.plz + ' '  + lieg.Ort +', '+ lieg.Strasse + ' ' + lieg.Hausnr as Adresse,lieg.Wirtschaftskoerper, lieg.LIEGID  " & vbCrLf
                            sqlstring &= ",his.NewValue as Anmerkung, ipa.OrgBez, MitErw.Email, sp.ANLAGEN_ID " & vbCrLf
                            sqlstring &= "from t_schlm_schluessel as ss  " & vbCrLf
                            sqlstring &= "left join T_SCHLM_ZUWEISUNG_PERSONAL as sp on (ss.SCHLUESSEL_NR=sp.SCHLUESSEL_NR and ss.ANLAGEN_ID=sp.anlagen_id)  " & vbCrLf
                            sqlstring &= "left join T_SCHLM_ANLAGE as an on an.ID = sp.ANLAGEN_ID  " & vbCrLf
                            sqlstring &= "left join T_LIEGENSCHAFT as lieg on lieg.LIEGID = an.LIEG_ID  " & vbCrLf
                            sqlstring &= "left join t_fms_person as ipa on sp.PERSONAL_ID=ipa.pnr  " & vbCrLf
                            sqlstring &= "left join T_telvz_vwMitarbeiterErw as MitErw on sp.PERSONAL_ID= right('0000000' + isnull(MitErw.Id,''),7) " & vbCrLf
                            sqlstring &= "left join t_firmenverwaltung as  firma on firma.AutoId = sp.firmenid  " & vbCrLf
                            sqlstring &= "left join T_SCHLM_HISTORIE his on his.SchluesselAutoid = sp.id" & vbCrLf
                            ' One assignment id per query. The id is inlined unquoted, so it must
                            ' be numeric text.
                            sqlstring &= " where sp.id = " & sPersonen(j) & vbCrLf
                            Dim dr As DataRow = m_datasource.GetFirstRow(sqlstring)
                            ' The row is read without a Nothing check. An id without a result row
                            ' therefore fails here rather than being skipped.
                            If Not ListOfKeynumbers.Contains(dr("nummer")) Then
                                If DicNumberCount.Item(dr("nummer")) > 1 Then
                                    dtr("Nummer") = dr("nummer") & " (Anzahl:" & DicNumberCount.Item(dr("nummer")) & ")"
                                Else
                                    dtr("Nummer") = dr("nummer") & " (Anzahl:" & DicNumberCount.Item(dr("nummer")) & ")"
                                End If
                                dtr("Name") = dr("name")
                                dtr("NummerOhneAnzahl") = dr("NummerOhneAnzahl")
                                dtr("ArtMehrfach") = dr("artmehrfach")
                                dtr("pnr") = dr("pnr")
                                dtr("ident") = dr("ident")
                                dtr("dstnrk") = dr("dstnrk")
                                dtr("anmerkung") = dr("anmerkung")
                                dtr("Organisation") = dr("OrgBez")
                                dtr("Email") = dr("Email")
                                dtr("ANLAGEN_ID") = dr("ANLAGEN_ID")
                                dtr("ANLAGEN_NAME") = dr("ANLAGEN_NAME")
                                dtr("Adresse") = dr("Adresse")
                                dtr("Wirtschaftskoerper") = dr("Wirtschaftskoerper")
                                dtr("LIEGID") = dr("LIEGID")
                                ' Collects the holder number of every row added, separated by
                                ' commas. For example, rows for 0001 and 0002 build "0001,0002,".
                                If Not IsDBNull(dr("PNR")) Then
                                    tmpPnr &= dr("PNR") & ","
                                End If

                                dt.Rows.Add(dtr)
                                ListOfKeynumbers.Add(dr("nummer"))
                            End If

                        Next
                    Next
                    ' Drops the trailing comma ("0001,0002"). The result replaces the assignment
                    ' ids in m_pnr, so the recipient name lookup and the signing request
                    ' afterwards see holder numbers.
                    tmpPnr = tmpPnr.TrimEnd(",")
                    m_pnr = tmpPnr

                Else
                    ' "... Person" types. They are renamed to their base type first, so the text
                    ' selection and the Bestaetigung report parameter further down treat them
                    ' exactly like the plain types.
                    If m_Bestaetigung = "Rückgabebestätigung Person" OrElse m_Bestaetigung = "Verlustbestätigung Person" OrElse m_Bestaetigung = "Rückgabebestätigung(Defekt) Person" Then

                        If m_Bestaetigung = "Rückgabebestätigung Person" Then
                            m_Bestaetigung = "Rückgabebestätigung"
                        ElseIf m_Bestaetigung = "Verlustbestätigung Person" Then
                            m_Bestaetigung = "Verlustbestätigung"
                        ElseIf m_Bestaetigung = "Rückgabebestätigung(Defekt) Person" Then
                            m_Bestaetigung = "Rückgabebestätigung(Defekt)"
                        End If
                        ' Same columns as the return branch except Anmerkung. No history table is
                        ' joined in this variant.
                        dt.Columns.Add("Nummer")
                        dt.Columns.Add("NummerOhneAnzahl")
                        dt.Columns.Add("name")
                        dt.Columns.Add("ArtMehrfach")
                        dt.Columns.Add("pnr")
                        dt.Columns.Add("ident")
                        dt.Columns.Add("dstnrk")
                        dt.Columns.Add("Organisation")
                        dt.Columns.Add("Email")
                        dt.Columns.Add("ANLAGEN_ID")
                        dt.Columns.Add("ANLAGEN_NAME")
                        dt.Columns.Add("Adresse")
                        dt.Columns.Add("Wirtschaftskoerper")
                        dt.Columns.Add("LIEGID")
                        ' The assignment ids come from m_KeyOrPnr. They are kept in ZuweisungIds
                        ' so the cylinder query later filters by these exact assignments instead
                        ' of by key number.
                        Dim sSchluesselId As String() = m_KeyOrPnr.ToString.Split(",")
                        ZuweisungIds = sSchluesselId
                        Dim DicNumberCount As Dictionary(Of String, Int32)
                        DicNumberCount = New Dictionary(Of String, Integer)
                        For i2 As Integer = 0 To sSchluesselId.Length - 1
                            ' Counting pass like the other branches. Rows(0) assumes each id
                            ' exists.
                            Dim strAnzahl As String = " select  CAse when len(SCHLUESSEL_UNTERNR) = 0   or SCHLUESSEL_UNTERNR is null then SCHLUESSEL_NR else SCHLUESSEL_NR + ' - ' + SCHLUESSEL_UNTERNR end as schluessel_nr from T_SCHLM_ZUWEISUNG_PERSONAL where id=" & sSchluesselId(i2)
                            Dim dt2 As DataTable = m_datasource.RunQuery(strAnzahl)
                            If DicNumberCount.ContainsKey(dt2.Rows(0)("schluessel_nr")) Then
                                Dim tCount As Integer = DicNumberCount.Item(dt2.Rows(0)("schluessel_nr"))
                                DicNumberCount.Remove(dt2.Rows(0)("schluessel_nr"))
                                DicNumberCount.Add(dt2.Rows(0)("schluessel_nr"), tCount + 1)
                            Else
                                DicNumberCount.Add(dt2.Rows(0)("schluessel_nr"), 1)
                            End If

                        Next
                        Dim ListOfKeynumbers As New List(Of String)
                        'Prüfen ob Schlüssel doppelt vorhanden sind
                        For i3 As Integer = 0 To sSchluesselId.Length - 1
                            Dim dtr As DataRow
                            dtr = dt.NewRow
                            sqlstring = ""
                            sqlstring &= "select distinct case when len(sp.SCHLUESSEL_UNTERNR) = 0 or SCHLUESSEL_UNTERNR is null then ss.schluessel_nr  else  ss.SCHLUESSEL_NR + ' - ' + sp.SCHLUESSEL_UNTERNR end  as nummer, case when len(sp.SCHLUESSEL_UNTERNR) = 0 or SCHLUESSEL_UNTERNR is null then ss.schluessel_nr  else  ss.SCHLUESSEL_NR + ' - ' + sp.SCHLUESSEL_UNTERNR end  as nummerOhneAnzahl," & vbCrLf
                            sqlstring &= " isnull(ss.schl_name,'') + ' ' + isnull(ss.Schluesselbeschreibung,'') as name,  case when ss.art is null then '' else ss.ART end +   case when ss.ART is null then '' else ' / ' end + case when ss.MEHRFACH is null then '' else ss.mehrfach end as ArtMehrfach, " & vbCrLf
                            sqlstring &= "sp.ANLAGEN_ID, an.NAME as ANLAGEN_NAME, lieg.plz + ' '  + lieg.Ort +', '+ lieg.Strasse + ' ' + lieg.Hausnr as Adresse,lieg.Wirtschaftskoerper, lieg.LIEGID,  " & vbCrLf
                            sqlstring &= "  isnull(ipa.pnr,firma.AutoId) as pnr, isnull(ipa.ident,firma.Firma) as ident, ipa.dstnrk, ipa.OrgBez, MitErw.Email, sp.ANLAGEN_ID  " & vbCrLf
                            sqlstring &= "  from t_schlm_schluessel as ss" & vbCrLf
                            sqlstring &= "    left join T_SCHLM_ZUWEISUNG_PERSONAL as sp on (ss.SCHLUESSEL_NR=sp.SCHLUESSEL_NR and ss.ANLAGEN_ID=sp.anlagen_id)  " & vbCrLf
                            sqlstring &= "left join T_SCHLM_ANLAGE as an on an.ID = sp.ANLAGEN_ID  " & vbCrLf
                            sqlstring &= "left join T_LIEGENSCHAFT as lieg on lieg.LIEGID = an.LIEG_ID  " & vbCrLf
                            sqlstring &= "	left join t_fms_person as ipa on sp.PERSONAL_ID=ipa.pnr  " & vbCrLf
                            sqlstring &= " left join T_telvz_vwMitarbeiterErw as MitErw on sp.PERSONAL_ID= right('0000000' + isnull(MitErw.Id,''),7) " & vbCrLf
                            sqlstring &= "	left join T_FIRMENVERWALTUNG firma on firma.AutoId = sp.firmenid" & vbCrLf
                            sqlstring &= "  where sp.id = " & sSchluesselId(i3)
                            Dim dr As DataRow = m_datasource.GetFirstRow(sqlstring)


                            ' The result row is again read without a Nothing check. Holder numbers
                            ' are not collected here, so m_pnr stays as passed in.
                            If Not ListOfKeynumbers.Contains(dr("nummer")) Then
                                If DicNumberCount.Item(dr("nummer")) > 1 Then
                                    dtr("Nummer") = dr("nummer") & " (Anzahl:" & DicNumberCount.Item(dr("nummer")) & ")"
                                Else
                                    dtr("Nummer") = dr("nummer") & " (Anzahl:" & DicNumberCount.Item(dr("nummer")) & ")"
                                End If

                                dtr("NummerOhneAnzahl") = dr("NummerOhneAnzahl")
                                dtr("Name") = dr("name")
                                dtr("ArtMehrfach") = dr("artmehrfach")
                                dtr("pnr") = dr("pnr")
                                dtr("ident") = dr("ident")
                                dtr("dstnrk") = dr("dstnrk")
                                dtr("Organisation") = dr("OrgBez")
                                dtr("Email") = dr("Email")
                                dtr("ANLAGEN_ID") = dr("ANLAGEN_ID")
                                dtr("ANLAGEN_NAME") = dr("ANLAGEN_NAME")
                                dtr("Adresse") = dr("Adresse")
                                dtr("Wirtschaftskoerper") = dr("Wirtschaftskoerper")
                                dtr("LIEGID") = dr("LIEGID")
                                dt.Rows.Add(dtr)
                                ListOfKeynumbers.Add(dr("nummer"))
                            End If
                        Next
                    Else
                        ' Any other confirmation type. Key numbers, the locking system id and
                        ' person numbers are inlined as IN lists, so callers must pass them
                        ' already quoted and comma-separated. The query result replaces the
                        ' prepared table outright, with its own column set.
                        sqlstring = "select  ss.schluessel_nr as nummer, ss.schl_name as name, "
                        sqlstring &= " case when ss.art is null then '' else ss.ART end +   case when ss.ART is null then '' else ' / ' end + case when ss.MEHRFACH is null then '' else ss.mehrfach end as ArtMehrfach, "
                        sqlstring &= " isnull(ipa.pnr,firma.AutoId) as pnr, isnull(ipa.ident,firma.Firma) as ident, ipa.dstnrk, ss.ANLAGEN_ID " & _
                                     " from t_schlm_schluessel as ss" &
                                     "  left join T_SCHLM_ZUWEISUNG_PERSONAL as sp on (ss.SCHLUESSEL_NR=sp.SCHLUESSEL_NR and ss.ANLAGEN_ID=sp.anlagen_id) " &
                                     " left join t_fms_person as ipa on sp.PERSONAL_ID=ipa.pnr " &
                                     " left join T_FIRMENVERWALTUNG firma on firma.AutoId = sp.firmenid" &
                                     " where ss.schluessel_nr in (" & m_KeyNr & ") and ss.anlagen_id=" & m_AktuelleSAId & " and sp.personal_id in (" & m_pnr & ")"
                        dt = m_datasource.RunQuery(sqlstring)
                    End If
                End If
                ' Every data-driven table gets an extra text column named Datum. Nothing in this
                ' handler writes a value into it.
                dt.Columns.Add("Datum", GetType(String))
            End If
            Dim dt1 As DataTable
            ' The name given to ReportDataSource is the dataset name the report layout binds to.
            ' Renaming either side disconnects the key table from the report.
            Dim SMInfor As New Microsoft.Reporting.WinForms.ReportDataSource("Schluessel_SMInfo", dt)
            ReportViewer1.LocalReport.DataSources.Add(SMInfor)
            ReportViewer1.LocalReport.EnableExternalImages = True
            Dim sqlAnlage As String
            ' Reads the locking system names, the three confirmation texts and the property
            ' address of the system(s) in m_AktuelleSAId. The texts, the economic unit and the
            ' address are taken from the first row only. An empty result makes Rows(0) throw.
            sqlAnlage = "select name,text_aus,text_verlust,text_rueck,lieg.Wirtschaftskoerper ,  lieg.plz + ' '  + lieg.Ort +', '+ lieg.Strasse + ' ' + lieg.Hausnr as Adresse" & vbCrLf
            sqlAnlage &= "from t_schlm_anlage anlage" & vbCrLf
            sqlAnlage &= "left join t_liegenschaft lieg on lieg.LIEGID = ANLAGE.LIEG_ID" & vbCrLf
            sqlAnlage &= " where anlage.id in(" & m_AktuelleSAId & ")" & vbCrLf
            dt1 = m_datasource.RunQuery(sqlAnlage)
            Dim dr1 As DataRow
            dr1 = dt1.Rows(0)
            Dim Schliessanlage As String = ""
            ' Joins all system names. For systems "A" and "B" the loop builds "A /B /". TrimEnd
            ' then removes only the final slash, leaving "A /B ".
            For Each row As DataRow In dt1.Rows
                Schliessanlage &= row("Name").ToString & " /"
            Next
            Schliessanlage = Schliessanlage.TrimEnd("/")
            Dim Buergschaft As String = ""
            Dim Anweisung As String = ""
            Dim Ausgegeben As String = ""
            Dim TextAusgegeben As String = ""
            Dim datum As String = ""
            Dim TextEmpfRueck As String = ""
            Dim CustomerCodeBottom As String = ""
            ' The customer code from the property service picks customer-specific wording and
            ' layouts. It defaults to an empty string, which takes the generic paths.
            CustomerCodeBottom = PropertyService.Get(Of String)("RKVView.Costumer", "")
            ' Issue and blank-issue forms name the recipient and the issuing user, and use the
            ' system's issue text. One customer code gets a longer declaration on passing keys on,
            ' reporting loss and handing keys back on leaving.
            If m_Bestaetigung = "Ausgabebestätigung" Or m_Bestaetigung = "LeereAusgabe" Then
                TextEmpfRueck = "Empfänger"
                If CustomerCodeBottom = "JALLERIX" Then
                    Buergschaft = "Der Schlüssel darf nicht ohne Zustimmung des Dienstgebers an Dritte weitergegeben werden. Der Verlust ist unverzüglich mitzuteilen. Im Falle eines Austrittes sind alle Schlüssel in der Stabsstelle Betriebsführung (Facility Management) unter vorheriger Erstellung eines Online-Tickets abzugeben. " & vbCrLf
                    Buergschaft &= "Hiermit bestätigt der/die Unterzeichner:in den/die o.a. Schlüssel übernommen zu haben."
                Else
                    Buergschaft = "Hiermit bestätigt der Unterzeichner den(die) oben angeführten Schlüssel in Besitz zu haben"
                End If
                Anweisung = "Die Ausgabe erfolgte von " & DRARALIOSecurityProvider.CurrentUser.Name
                Ausgegeben = "Ausgegeben an " & GetNamePersonFirma()
                TextAusgegeben = dr1("Text_aus").ToString
                datum = "Datum der Übernahme"
            ElseIf m_Bestaetigung = "Rückgabebestätigung" Or m_Bestaetigung = "Rückgabebestätigung(Defekt)" Or m_Bestaetigung = "LeereRückgabe" Then
                TextEmpfRueck = "Rückgabe durch"
                Buergschaft = "Hiermit bestätigt der Übernehmer(" & DRARALIOSecurityProvider.CurrentUser.Name & ")" & ", die Rückgabe "
                Anweisung = "Die Entgegennahme erfolgte von " & DRARALIOSecurityProvider.CurrentUser.Name
                Ausgegeben = "Rückgabe von " & GetNamePersonFirma()
                TextAusgegeben = dr1("Text_rueck").ToString
                datum = "Datum der Rückgabe"
            ElseIf m_Bestaetigung = "Verlustbestätigung" Then
                TextEmpfRueck = "Verlustmeldung durch"
                Buergschaft = "Hiermit wird die Verlustmeldug bestätigt"
                Anweisung = ""
                Ausgegeben = ""
                TextAusgegeben = dr1("Text_verlust").ToString
                datum = "Datum der Verlustmeldung"
            End If


            ' Blank forms use the empty-form layout. They register no cylinder data source and no
            ' cylinder-table parameter.
            If (m_Bestaetigung = "LeereAusgabe") OrElse (m_Bestaetigung = "LeereRückgabe") Then
                ReportViewer1.LocalReport.ReportEmbeddedResource = "GarlaRen.LeeresFormular.rdlc"
            Else
                ' One customer code has its own layout without cylinder data. Its "AusgegebenVon"
                ' parameter carries only the current user's name instead of the full sentence
                ' built above.
                If CustomerCodeBottom = "OBSARIA" Then
                    ReportViewer1.LocalReport.ReportEmbeddedResource = "GarlaRen.ReportAusgabe_OBSARIA.rdlc"
                    Anweisung = DRARALIOSecurityProvider.CurrentUser.Name
                Else
                    Dim Zylinderstring As String
                    ' Walks from each key assignment to the cylinders assigned to that key in the
                    ' same system, then to the doors of those cylinders and to the rooms on the
                    ' inner and outer side of each door. It reports door-side numbers and usage
                    ' per cylinder.
                    Zylinderstring = "select distinct Zyl.Zylinder_NR, ZYL_Name, Tuer.TUER_ID, TuerAussen.TUERSNR as 'Außen_TSNR', TuerInnen.TUERSNR as 'Innen_TSNR', TuerInnen.NUTZUNG as 'Innen_Nutzung', TuerAussen.NUTZUNG as 'Außen_Nutzung' from T_SCHLM_ZUWEISUNG_PERSONAL ZuwPers
          left join T_SCHLM_ZUWEISUNG_ZYLINDER ZuwZyl on ZuwZyl.SCHLUESSEL_NR = ZuwPers.SCHLUESSEL_NR and ZuwZyl.ANLAGEN_ID = ZuwPers.ANLAGEN_ID
          left join T_SCHLM_ZYLINDER Zyl on Zyl.ZYLINDER_NR = ZuwZyl.ZYLINDER_NR and Zyl.ANLAGEN_ID = ZuwPers.ANLAGEN_ID
          left join T_SCHLM_ZUWEISUNG_TUER_SONST ZuwTuer on ZuwTuer.ANLAGEN_ID = ZuwPers.ANLAGEN_ID and ZuwTuer.ZYLINDER_NR = ZuwZyl.ZYLINDER_NR
          left join QRR_TUER Tuer on Tuer.RKV_ID = ZuwTuer.TUER_ID
          left join QRR_RAUM Raum on Raum.RKV_ID = Tuer.RKV_ID
          left join QRR_Raum TuerAussen on TuerAussen.RKV_ID = Tuer.ZU_RAUM_AUSSEN
          left join QRR_RAUM TuerInnen on TuerInnen.RKV_ID = Tuer.ZU_RAUM_INNEN
"
                    ' The ids become numbered placeholders. Ids "17" and "23" give "@zuw0,@zuw1",
                    ' matching the parameters built in the RunQuery call below.
                    If ZuweisungIds IsNot Nothing Then
                        ' The "... Person" variants hand over assignment ids, not key numbers.
                        Zylinderstring &= "where ZuwPers.ID in (" & String.Join(",", ZuweisungIds.Select(Function(id, i) "@zuw" & i)) & ") and Zyl.ZYLINDER_NR is not null"
                    ElseIf m_KeyNr Is Nothing Then
                        ' Without a key number, an always-false condition yields an empty result
                        ' that still has all columns, so the report data source stays valid.
                        Zylinderstring &= "where 2=1" & vbCrLf
                    ElseIf m_KeyNr.Contains("'") Then
                        Zylinderstring &= "where ZuwPers.SCHLUESSEL_NR = " & m_KeyNr & " and ZuwPers.ANLAGEN_ID in (" & m_AktuelleSAId & ") and Zyl.ZYLINDER_NR is not null"
                    Else
                        Zylinderstring &= "where ZuwPers.SCHLUESSEL_NR = '" & m_KeyNr & "' and ZuwPers.ANLAGEN_ID in (" & m_AktuelleSAId & ") and Zyl.ZYLINDER_NR is not null"
                    End If
                    ' Builds one integer parameter per assignment id with the same "@zuw" & index
                    ' names. CInt throws on a non-numeric id. For the other branches,
                    ' If(ZuweisungIds, {}) passes an empty parameter array.
                    Dim ZylinderData As DataTable = m_datasource.RunQuery(Zylinderstring, If(ZuweisungIds, {}).Select(Function(id, i) m_datasource.GetNewParameter("@zuw" & i, CInt(id))).ToArray)
                    Dim SchluessZylinderZuw As New Microsoft.Reporting.WinForms.ReportDataSource("Schluessel_SchlüsselZylinderZuw", ZylinderData)
                    ReportViewer1.LocalReport.DataSources.Add(SchluessZylinderZuw)

                    ' The cylinder table is shown only when the caller asked for it and the query
                    ' found at least one cylinder.
                    If m_ShowZuweisungTable AndAlso ZylinderData.Rows.Count > 0 Then
                        ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("ShowSchluesselZylinderZuw", True))
                    Else
                        ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("ShowSchluesselZylinderZuw", False))
                    End If

                    If CustomerCodeBottom = "VELDALIX" Then
                        ReportViewer1.LocalReport.ReportEmbeddedResource = "GarlaRen.ReportAusgabe_VELDALIX.rdlc"
                        ' A key without a cylinder gives an empty cylinder number.
                        Dim ZylinderDataRow As DataRow = If(ZylinderData.Rows.Count > 0, ZylinderData.Rows(0), ZylinderData.NewRow)
                        ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("Zylindernummer", ZylinderDataRow("Zylinder_NR").ToString))
                    ElseIf CustomerCodeBottom = "JALLERIX" Then
                        ReportViewer1.LocalReport.ReportEmbeddedResource = "GarlaRen.ReportAusgabe_JALLERIX.rdlc"

                    Else
                        ReportViewer1.LocalReport.ReportEmbeddedResource = "GarlaRen.ReportAusgabe.rdlc"
                    End If
                End If

            End If


            ' These two customer layouts expect key number, holder name and function as separate
            ' parameters, read from the first row of the key table. An empty table makes Rows(0)
            ' throw.
            If CustomerCodeBottom = "OBSARIA" OrElse CustomerCodeBottom = "VELDALIX" Then
                Dim drv As DataRow = dt.Rows(0)
                ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("Schluesselnummer", drv("NummerOhneAnzahl").ToString))
                ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("NameAusgabe", drv("ident").ToString))
                ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("Funktion", drv("dstnrk").ToString))
            End If


            ' Blank forms print the header of the matching real confirmation type.
            If m_Bestaetigung = "LeereAusgabe" Then
                ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("Bestaetigung", "Ausgabebestätigung"))
            ElseIf m_Bestaetigung = "LeereRückgabe" Then
                ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("Bestaetigung", "Rückgabebestätigung"))
            Else
                ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("Bestaetigung", m_Bestaetigung))
            End If
            ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("Schliessanlage", Schliessanlage))
            ' Economic unit and address come from the first locking system row read above.
            ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("Wirtschaftskoerper", dr1("wirtschaftskoerper").ToString))
            ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("Adresse", dr1("adresse").ToString))

            ' One customer layout takes no date parameter. For all others the date is printed as
            ' two-digit day, two-digit month and four-digit year, separated by hyphens.
            If CustomerCodeBottom <> "JALLERIX" Then
                ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("DatumAusRueckgabe", Format(m_Datum, "dd-MM-yyyy")))
            End If

            ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("AusgabeText", TextAusgegeben))
            ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("TextUnterzeichnerUebernehmer", Buergschaft))
            ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("AusgegebenVon", Anweisung))
            ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("AusgegebenAn", Ausgegeben))
            ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("TextDatum", datum))
            ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("TextEmpfRueck", TextEmpfRueck))

            ' The logo is looked up in a "Logos" folder under the plug-in reports path. A missing
            ' folder makes GetFiles throw into the Catch.
            Dim logoPath As String
            logoPath = System.IO.Path.Combine(TORTERIO.PlugInLib.PlugInManager.ReportsPath, "Logos")
            Dim files As String() = System.IO.Directory.GetFiles(logoPath, "LogoSMKopf.*")
            ' Any file named LogoSMKopf with any extension is accepted, and the first one found is
            ' used.
            If files.Length > 0 Then
                ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("LogoSMKopf", "file://" & files(0)))
            Else
                ' With no logo present, the embedded default logo is written to the folder as a
                ' PNG and the user is told. Later loads then find that file and skip this branch.
                My.Resources.LogoSMKopf.Save(logoPath & "\LogoSMKopf.png")
                MsgBox("Es wurde kein Logo gefunden." & vbCr & "Das Standartlogo wurde als ""LogoSMKopf.png"" erstellt.", MsgBoxStyle.Information)
                ListOfReportPars.Add(New Microsoft.Reporting.WinForms.ReportParameter("LogoSMKopf", "file://" & logoPath & "\LogoSMKopf.png"))
            End If

            ' Closed before rendering, which reads only the in-memory tables. The Finally block
            ' closes it again.
            m_datasource.CloseConnection()
            ReportViewer1.LocalReport.SetParameters(ListOfReportPars)
            ReportViewer1.RefreshReport()

            ' Signing is opt-in through a property. The request renders the report as it stands
            ' after SetParameters, so it must stay after RefreshReport.
            If PropertyService.Get(Of Boolean)("RKVView.Documents.Signing.EnableSigning", False) = True Then
                m_SigneeId = Await CreateSigningRequest()
                If WaitingForSignature Then
                    WaitForSignature(m_SigneeId.Value)
                End If
            End If

        Catch ex As Exception
            ' Also shows failures from the signing request step, since it runs inside this Try.
            MsgBox("Fehler beim Erstellen der Ausgabeliste" & ex.Message, MsgBoxStyle.Information)
        Finally
            If (Not m_datasource Is Nothing) Then
                m_datasource.CloseConnection()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Async Sub, so Load does not wait for it. The form is disabled while polling runs on a
    ''' thread-pool task. It is re-enabled in Finally whether the signature succeeded, failed or
    ''' timed out.
    ''' </summary>
    Private Async Sub WaitForSignature(signeeId As Guid)
        Try
            Me.Enabled = False

            Dim r = Await Task.Run(Of Boolean)(Async Function() Await Me.WaitForSignatureIntern(signeeId))

            If r Then
                MsgBox("Dokument erfolgreich signiert.", MsgBoxStyle.Information, "Signieren...")
            Else
                ' A False result (rejected, failed or timed out) is turned into an exception. The
                ' Catch then reports it through LogHandler together with the error message.
                Throw New Exception("Fehler beim Signieren!")
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(SMSchluesselPerson), "Fehler beim Ausgeben. " & ex.Message, ex)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Polls the signing state every 3000 ms. It stops when the state leaves None or Pending, or
    ''' after 100 intervals (300000 ms, i.e. five minutes). The state is queried before each delay,
    ''' so a request that is Done at the third query returns True after about 9 seconds. Only Done
    ''' counts as success.
    ''' </summary>
    Private Async Function WaitForSignatureIntern(signeeId As Guid) As Task(Of Boolean)
        Dim interval As Integer = 3000
        Dim totalTime As Integer = 0
        ' Loads the request once. Only its state is re-queried on each round.
        Dim req As SignatureRequest = SignatureRequest.FromRequestId(m_datasource, signeeId)
        Dim state As SignState = SignState.None

        While totalTime < 100 * interval AndAlso (state = SignState.None OrElse state = SignState.Pending)
            state = FMSigning.QuerySignatureState(m_datasource, req)
            Await Task.Delay(interval)
            totalTime += interval
        End While

        Return (state = SignState.Done)
    End Function

    ''' <summary>
    ''' Renders the current report to PDF and stores it in the document depot for the holder in
    ''' m_pnr with a description. It then opens a signature request for that stored attachment and
    ''' returns the request id. Any failure is logged and the function falls through to Return
    ''' Nothing.
    ''' </summary>
    Private Async Function CreateSigningRequest() As Task(Of Guid)
        Try
            Dim fileExt As String = ".pdf"

            ' fileExt is passed by reference into the renderer's file-name-extension argument. The
            ' renderer may replace the initial ".pdf" before the value is stored with the
            ' document.
            Dim bytes As Byte() = Me.ReportViewer1.LocalReport.Render(TORTERIO.BLL.Report.ReportFormats.Pdf.ToString,
                                                               Nothing, Nothing, Nothing, fileExt, Nothing, Nothing)

            ' Strips quotes from the key number. For example, "'A12'" on an issue confirmation
            ' gives "Ausgabebestätigung, Schlüssel A12". A Nothing key number throws here and ends
            ' in the Catch.
            Dim desc As String = Me.m_Bestaetigung & ", Schlüssel " & Me.m_KeyNr.Replace("'", "")

            Dim attachmentId As Integer = BLL.FMWebLayer.SaveToDocumentDepot(
                Me.m_datasource,
                bytes,
                m_pnr,
                DRARALIOSecurityProvider.CurrentUser.ID,
                desc,
                fileExt,
                "Schlüsselausgabe",
                10,
                1450)

            ' The request is addressed to the holder in m_pnr and created by the current user. The
            ' returned id is what Load stores in m_SigneeId and passes to WaitForSignature.
            Return Await BLL.Documents.Signing.FMSigning.CreateSignatureRequest(Me.m_datasource, attachmentId, m_pnr, DRARALIOSecurityProvider.CurrentUser.ID)
        Catch ex As Exception
            LogHandler.ShowError(Me.GetType(), "Es ist ein Fehler beim Senden der Signaturanfrage aufgetreten.", ex)
        End Try

        Return Nothing
    End Function
End Class
