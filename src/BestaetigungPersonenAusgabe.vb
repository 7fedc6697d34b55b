' Builds and shows a printed confirmation that one person or company received, returned, returned
' defective or reported lost a set of keys, using a local report viewer. The constructor only
' stores its inputs. The Load handler then opens the connection and fills a key table from the
' assignment rows mapped to the person number. It picks a report layout from a configured customer
' setting and passes texts, system data and a logo path as report parameters. GetNamePersonFirma
' and IdListe are helpers called during Load, and every id list put into SQL passes through
' IdListe first.
Imports TORTERIO.XMLStructure
Imports CommonUIControls
Imports TORTERIO.PlugInLib
Imports Microsoft.Reporting.WinForms
Imports System.IO
Imports System.Linq

Public Class BestaetigungPersonenAusgabe
    Dim m_datasource As TORTERIODataSource
    Dim m_pnr As String
    ''' <summary>
    ''' Set during Load to the assignment id list of m_pnr. It stays Nothing for any other
    ''' confirmation kind, and the cylinder query then gets a condition that matches no rows.
    ''' </summary>
    Dim m_KeyNr As String
    ''' <summary>
    ''' Comma-separated list of lock-system ids, used in SQL IN clauses after IdListe has parsed it.
    ''' </summary>
    Dim m_AktuelleSAId As String
    Dim m_Datum As Date

    Dim m_Bestaetigung As String
    Dim m_AusgabeName As String = ""
    ''' <summary>
    ''' Maps a person number, or "Firma-" plus a company id, to a comma-separated list of assignment
    ''' row ids. A missing key makes the lookups in Load and GetNamePersonFirma throw.
    ''' </summary>
    Dim m_DicPNRKeyIDs As New Dictionary(Of String, String)
    Public Property AusgabeName As String
        Get
            Return m_AusgabeName
        End Get
        Set(value As String)
            m_AusgabeName = value
        End Set
    End Property
    ''' <summary>
    ''' AktuelleSAId is the lock-system id list, and tListKeyIDs must contain pnr as a key. No
    ''' database work happens until the form loads.
    ''' </summary>
    Public Sub New(Bestaetigung As String, pnr As String, Datasource As TORTERIODataSource,
                   AktuelleSAId As String, tListKeyIDs As Dictionary(Of String, String))
        InitializeComponent()
        m_datasource = Datasource
        m_Bestaetigung = Bestaetigung
        m_pnr = pnr
        m_AktuelleSAId = AktuelleSAId
        ' The printed date is fixed when the form is constructed, not when it loads or prints.
        m_Datum = Now()
        m_DicPNRKeyIDs = tListKeyIDs
    End Sub
    ''' <summary>
    ''' Every failure in this handler, such as a missing dictionary key, an empty result or a
    ''' non-numeric id, is caught below and shown as a message box, so the form stays open with an
    ''' empty report.
    ''' </summary>
    Private Sub SMBestaetigung_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Dim dt As New DataTable

            m_datasource.OpenConnection()
            ' The key table is filled only for these four kinds. For any other value, dt keeps no
            ' rows and only the Datum column is added below.
            If m_Bestaetigung = "Ausgabebestätigung" OrElse m_Bestaetigung = "Rückgabebestätigung" OrElse m_Bestaetigung = "Rückgabebestätigung(Defekt)" OrElse m_Bestaetigung = "Verlustbestätigung" Then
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
                dt.Columns.Add("Anzahl")

                ' NummerOhneAnzahl holds the same number as nummer from sql2, so dt.Rows.Find can
                ' locate an existing row when the same key number comes up again.
                dt.PrimaryKey = New DataColumn() {dt.Columns("NummerOhneAnzahl")}
                Dim SplitzeIDs() As String = m_pnr.ToString.Split(",")
                Dim lsitpnrs = m_DicPNRKeyIDs(m_pnr)
                m_KeyNr = lsitpnrs
                Dim AllIDs() As String = lsitpnrs.ToString.Split(",")
                Dim Listdoppelt = New List(Of String)
                For i As Integer = 0 To AllIDs.Length - 1
                    ' Counts distinct key numbers among assignment rows that share this
                    ' assignment's key number, lie in the current systems and belong to this
                    ' person or company. Because the inner set holds one key number, the result is
                    ' 0 or 1 for each assignment id.
                    Dim sql As String = "select COUNT(SCHLUESSEL_NR) keycnt from (" & vbNewLine
                    sql &= "select distinct schluessel_nr  from T_SCHLM_ZUWEISUNG_PERSONAL " & vbNewLine
                    sql &= "where schluessel_nr in (select schluessel_nr from t_schlm_zuweisung_personal where id=" & IdListe(AllIDs(i)) & ")" & vbNewLine
                    sql &= " and ANLAGEN_ID in (" & IdListe(m_AktuelleSAId) & ")" & vbNewLine
                    ' A company is marked by the prefix: "Firma-42" filters FirmeniD='42'. Any
                    ' other value is compared with PERSONAL_ID, with single quotes doubled.
                    If m_pnr.ToString.Contains("Firma-") = True Then
                        sql &= " and FirmeniD='" & m_pnr.Replace("Firma-", "").Replace("'", "''") & "'"
                    Else
                        sql &= " and PERSONAL_ID='" & m_pnr.Replace("'", "''") & "'"
                    End If

                    sql &= ") as x"

                    Dim dtcheckAnz = m_datasource.RunQuery(sql)
                    Dim newrow = dt.NewRow

                    ' Reads one display row per assignment id. A sub number is appended to the
                    ' main number, so main "A12" with sub "3" gives "A12 - 3".
                    Dim sql2 = "select distinct case when len(sp.SCHLUESSEL_UNTERNR) > 0 then ss.SCHLUESSEL_NR + ' - ' + sp.SCHLUESSEL_UNTERNR else ss.schluessel_nr end  as nummer, isnull(ss.schl_name,'') + ' ' + isnull(ss.Schluesselbeschreibung,'') as name, " & vbNewLine
                    sql2 &= " case when len(sp.SCHLUESSEL_UNTERNR) > 0 then ss.SCHLUESSEL_NR + ' - ' + sp.SCHLUESSEL_UNTERNR else ss.schluessel_nr end  as nummerOhneAnzahl,"
                    sql2 &= " case when ss.art is null then '' else ss.ART end +   " & vbNewLine
                    sql2 &= "case when ss.ART is null then '' else ' / ' end + case when ss.MEHRFACH is null then '' else ss.mehrfach end as ArtMehrfach,  " & vbNewLine
                    sql2 &= "sp.ANLAGEN_ID, an.NAME as ANLAGEN_NAME, lieg.plz + ' '  + lieg.Ort +', '+ lieg.Strasse + ' ' + lieg.Hausnr as Adresse,lieg.Wirtschaftskoerper, lieg.LIEGID,  " & vbNewLine
                    ' Company rows select no OrgBez or Email columns. That is why Organisation and
                    ' Email are copied only for persons below.
                    If m_pnr.ToString.Contains("Firma-") = True Then
                        sql2 &= " firma.AutoId as pnr,firma.Firma as Ident,'Firma' as dstnrk  " & vbNewLine
                    Else
                        sql2 &= "ipa.pnr, ipa.ident, ipa.dstnrk, ipa.OrgBez, MitErw.Email " & vbNewLine
                    End If
                    sql2 &= "from t_schlm_schluessel as ss  " & vbNewLine
                    sql2 &= "left join T_SCHLM_ZUWEISUNG_PERSONAL as sp on (ss.SCHLUESSEL_NR=sp.SCHLUESSEL_NR and ss.ANLAGEN_ID=sp.anlagen_id)  " & vbNewLine
                    sql2 &= "left join T_SCHLM_ANLAGE as an on an.ID = sp.ANLAGEN_ID  " & vbNewLine
                    sql2 &= "left join T_LIEGENSCHAFT as lieg on lieg.LIEGID = an.LIEG_ID  " & vbNewLine
                    If m_pnr.ToString.Contains("Firma-") Then
                        sql2 &= "left join T_FIRMENVERWALTUNG as firma on sp.firmenid=firma.AutoId  " & vbNewLine
                    Else
                        sql2 &= "left join t_fms_person as ipa on sp.PERSONAL_ID=ipa.pnr  " & vbNewLine
                        ' The employee id is left-padded to seven digits to match PERSONAL_ID: Id
                        ' 123 becomes "0000123".
                        sql2 &= "left join T_telvz_vwMitarbeiterErw as MitErw on sp.PERSONAL_ID= right('0000000' + isnull(MitErw.Id,''),7) " & vbNewLine
                    End If
                    sql2 &= " where sp.id = " & IdListe(AllIDs(i))
                    Dim row = m_datasource.GetFirstRow(sql2)

                    ' Repeated key numbers are merged into one row. For example, K1 first counted
                    ' 1 prints "K1 (Anzahl:1)", and a second K1 counted 1 raises Anzahl to 2 and
                    ' rewrites the text to "K1 (Anzahl:2)".
                    If Not Listdoppelt.Contains(row("nummer")) Then

                        If dtcheckAnz.Rows(0)("keycnt") > 1 Then
                            newrow("Nummer") = row("nummer") & " (Anzahl:" & dtcheckAnz.Rows(0)("keycnt") & ")"
                        Else
                            newrow("Nummer") = row("nummer") & " (Anzahl:" & dtcheckAnz.Rows(0)("keycnt") & ")"
                        End If
                        newrow("Name") = row("name")
                        newrow("nummerOhneAnzahl") = row("nummerOhneAnzahl")
                        newrow("ArtMehrfach") = row("artmehrfach")
                        newrow("pnr") = row("pnr")
                        newrow("ident") = row("ident")
                        newrow("dstnrk") = row("dstnrk")
                        newrow("ANLAGEN_ID") = row("ANLAGEN_ID")
                        newrow("ANLAGEN_NAME") = row("ANLAGEN_NAME")
                        newrow("Adresse") = row("Adresse")
                        newrow("Wirtschaftskoerper") = row("Wirtschaftskoerper")
                        newrow("LIEGID") = row("LIEGID")
                        newrow("Anzahl") = dtcheckAnz.Rows(0)("keycnt")
                        If m_pnr.ToString.Contains("Firma-") = False Then
                            newrow("Organisation") = row("OrgBez")
                            newrow("Email") = row("Email")
                        End If

                        dt.Rows.Add(newrow)
                        Listdoppelt.Add((row("nummer")))
                    Else
                        ' Find works here because the row for this number was added in an earlier
                        ' pass under the same primary key value.
                        Dim rowToedit = dt.Rows.Find(row("nummer"))
                        rowToedit("Anzahl") = rowToedit("Anzahl") + dtcheckAnz.Rows(0)("keycnt")
                        rowToedit("Nummer") = row("nummer") & " (Anzahl:" & rowToedit("Anzahl") & ")"
                    End If
                Next


            End If
            ' Added after the loop as a string column, and no row receives a value for it.
            dt.Columns.Add("Datum", GetType(String))

            Dim sdf As ReportDataSource
            ' The dataset name must match the dataset name in the embedded layout, or the report
            ' shows no key rows.
            sdf = New ReportDataSource("Schluessel_SMInfo", dt)
            ReportViewer1.LocalReport.EnableExternalImages = True
            ReportViewer1.LocalReport.DataSources.Add(sdf)

            ' Loads name, the three text variants and the site data for every selected lock
            ' system.
            Dim sql3 As String = "select name,text_aus,text_verlust,text_rueck,lieg.Wirtschaftskoerper ,  lieg.plz + ' '  + lieg.Ort +', '+ lieg.Strasse + ' ' + lieg.Hausnr as Adresse" & vbNewLine
            sql3 &= "from t_schlm_anlage anlage" & vbNewLine
            sql3 &= "left join t_liegenschaft lieg on lieg.LIEGID = ANLAGE.LIEG_ID" & vbNewLine
            sql3 &= " where anlage.id in(" & IdListe(m_AktuelleSAId) & ")" & vbNewLine

            Dim dt2 As DataTable = m_datasource.RunQuery(sql3)
            ' The first system supplies the printed texts, Wirtschaftskoerper and Adresse. An
            ' empty result throws here and is caught below.
            Dim Anlage As DataRow = dt2.Rows(0)


            Dim Anlagen_Name As String = ""

            For Each Anl As DataRow In dt2.Rows
                ' The names are joined with " /" and the trailing slash is trimmed: "A" and "B"
                ' give "A /B /", which becomes "A /B ".
                Anlagen_Name = Anlagen_Name & Anl.Item("Name").ToString & " /"
            Next

            Anlagen_Name = Anlagen_Name.TrimEnd("/")

            Dim TextUnterzeichnerUebernehmer As String = ""

            Dim AusgegebenVon As String = ""

            Dim AusgabeText As String = ""

            Dim ausgebenAn As String = ""

            Dim TextDatum As String = ""

            Dim TextEmpfRueck As String = ""

            Dim Texte As String = ""

            ' The customer setting, defaulting to "", selects both the layout and some wording.
            ' Unknown values fall to the standard layout.
            Texte = DirectCast(TORTERIO.PropertyService.Get(Of String)("RKVView.Costumer", ""), String)

            If m_Bestaetigung = "Ausgabebestätigung" Then
                TextEmpfRueck = "Empfänger"
                If Texte = "JALLERIX" Then
                    ' Under one customer value, the issue text adds rules on passing on keys and
                    ' returning them on leaving. Other values get the short sentence.
                    TextUnterzeichnerUebernehmer = "Der Schlüssel darf nicht ohne Zustimmung des Dienstgebers an Dritte weitergegeben werden. Der Verlust ist unverzüglich mitzuteilen. Im Falle eines Austrittes sind alle Schlüssel in der Stabsstelle Betriebsführung (Facility Management) unter vorheriger Erstellung eines Online-Tickets abzugeben. " & vbNewLine
                    TextUnterzeichnerUebernehmer &= "Hiermit bestätigt der/die Unterzeichner:in den/die o.a. Schlüssel übernommen zu haben."
                Else

                    TextUnterzeichnerUebernehmer = "Hiermit bestätigt der Unterzeichner den(die) oben angeführten Schlüssel in Besitz zu haben"
                End If

                AusgegebenVon = "Die Ausgabe erfolgte von " & DRARALIOSecurityProvider.CurrentUser.Name
                ausgebenAn = "Ausgegeben an " & GetNamePersonFirma()

                AusgabeText = Anlage.Item("Text_aus").ToString
                TextDatum = "Datum der Übernahme"
            ElseIf m_Bestaetigung = "Rückgabebestätigung" Or m_Bestaetigung = "Rückgabebestätigung(Defekt)" Then
                TextEmpfRueck = "Rückgabe durch"
                TextUnterzeichnerUebernehmer = "Hiermit bestätigt der Übernehmer(" & DRARALIOSecurityProvider.CurrentUser.Name & "), die Rückgabe "
                AusgegebenVon = "Die Entgegennahme erfolgte von " & DRARALIOSecurityProvider.CurrentUser.Name
                ausgebenAn = "Rückgabe von " & GetNamePersonFirma()

                AusgabeText = Anlage.Item("Text_rueck").ToString
                TextDatum = "Datum der Rückgabe"
            ElseIf m_Bestaetigung = "Verlustbestätigung" Then
                TextEmpfRueck = "Verlustmeldung durch"
                TextUnterzeichnerUebernehmer = "Hiermit wird die Verlustmeldug bestätigt"

                AusgegebenVon = ""
                ausgebenAn = ""

                AusgabeText = Anlage.Item("Text_verlust").ToString
                TextDatum = "Datum der Verlustmeldung"
            End If
            Dim parameters As New List(Of ReportParameter)
            ' This layout receives no cylinder dataset, and the issuer parameter carries only the
            ' user name, without the leading sentence.
            If Texte = "OBSARIA" Then
                Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "GarlaRen.ReportAusgabe_OBSARIA.rdlc"
                AusgegebenVon = DRARALIOSecurityProvider.CurrentUser.Name
            Else
                Dim sql2ZylZuw As String = "select distinct Zyl.Zylinder_NR, ZYL_Name, Tuer.TUER_ID, TuerAussen.TUERSNR as 'Außen_TSNR', TuerInnen.TUERSNR as 'Innen_TSNR', TuerInnen.NUTZUNG as 'Innen_Nutzung', TuerAussen.NUTZUNG as 'Außen_Nutzung' from T_SCHLM_ZUWEISUNG_PERSONAL ZuwPers
          left join T_SCHLM_ZUWEISUNG_ZYLINDER ZuwZyl on ZuwZyl.SCHLUESSEL_NR = ZuwPers.SCHLUESSEL_NR and ZuwZyl.ANLAGEN_ID = ZuwPers.ANLAGEN_ID
          left join T_SCHLM_ZYLINDER Zyl on Zyl.ZYLINDER_NR = ZuwZyl.ZYLINDER_NR and Zyl.ANLAGEN_ID = ZuwPers.ANLAGEN_ID
          left join T_SCHLM_ZUWEISUNG_TUER_SONST ZuwTuer on ZuwTuer.ANLAGEN_ID = ZuwPers.ANLAGEN_ID and ZuwTuer.ZYLINDER_NR = ZuwZyl.ZYLINDER_NR
          left join QRR_TUER Tuer on Tuer.RKV_ID = ZuwTuer.TUER_ID
          left join QRR_RAUM Raum on Raum.RKV_ID = Tuer.RKV_ID
          left join QRR_Raum TuerAussen on TuerAussen.RKV_ID = Tuer.ZU_RAUM_AUSSEN
          left join QRR_RAUM TuerInnen on TuerInnen.RKV_ID = Tuer.ZU_RAUM_INNEN
"
                ' The query still runs when no key list was built, so the report always receives
                ' the cylinder dataset, with zero rows in that case.
                If m_KeyNr Is Nothing Then
                    sql2ZylZuw &= "where 2=1" & vbNewLine

                Else
                    Dim SearchKey = m_KeyNr
                    ' Only assignments whose key is linked to a cylinder in the same system are
                    ' listed, together with the door and the inner and outer rooms reached through
                    ' it.
                    sql2ZylZuw &= "where ZuwPers.id in (" & IdListe(SearchKey) & ") and ZuwPers.ANLAGEN_ID in (" & IdListe(m_AktuelleSAId) & ") and Zyl.ZYLINDER_NR is not null"
                End If
                Dim dtSchluesselZylZuw As DataTable = m_datasource.RunQuery(sql2ZylZuw)
                Dim sdfZyl As ReportDataSource
                sdfZyl = New ReportDataSource("Schluessel_SchlüsselZylinderZuw", dtSchluesselZylZuw)
                ReportViewer1.LocalReport.DataSources.Add(sdfZyl)
                If Texte = "VELDALIX" Then
                    ReportViewer1.LocalReport.ReportEmbeddedResource = "GarlaRen.ReportAusgabe_VELDALIX.rdlc"
                    ' This layout prints one cylinder number, taken from the first result row. An
                    ' empty result throws and is caught below.
                    Dim dvt As DataRow = dtSchluesselZylZuw.Rows(0)
                    parameters.Add(New ReportParameter("Zylindernummer", dvt.Item("Zylinder_NR").ToString))
                ElseIf Texte = "JALLERIX" Then
                    ReportViewer1.LocalReport.ReportEmbeddedResource = "GarlaRen.ReportAusgabe_JALLERIX.rdlc"
                Else
                    ReportViewer1.LocalReport.ReportEmbeddedResource = "GarlaRen.ReportAusgabe.rdlc"
                End If
            End If

            parameters.Add(New ReportParameter("Bestaetigung", m_Bestaetigung))
            parameters.Add(New ReportParameter("Schliessanlage", Anlagen_Name))
            parameters.Add(New ReportParameter("Wirtschaftskoerper", Anlage.Item("wirtschaftskoerper").ToString))
            parameters.Add(New ReportParameter("Adresse", Anlage.Item("adresse").ToString))
            ' The cylinder section is switched off through this parameter, even where its dataset
            ' was attached.
            parameters.Add(New ReportParameter("ShowSchluesselZylinderZuw", False))
            ' The JALLERIX layout gets no date parameter. Each layout must declare every parameter
            ' passed here, or SetParameters fails.
            If Texte <> "JALLERIX" Then
                parameters.Add(New ReportParameter("DatumAusRueckgabe", Format(m_Datum, "dd-MM-yyyy")))
            End If
            parameters.Add(New ReportParameter("AusgabeText", AusgabeText))
            parameters.Add(New ReportParameter("TextUnterzeichnerUebernehmer", TextUnterzeichnerUebernehmer))
            parameters.Add(New ReportParameter("AusgegebenVon", AusgegebenVon))
            parameters.Add(New ReportParameter("AusgegebenAn", ausgebenAn))
            parameters.Add(New ReportParameter("TextDatum", TextDatum))
            parameters.Add(New ReportParameter("TextEmpfRueck", TextEmpfRueck))


            ' Logos are looked up in a Logos folder below the plug-in reports path.
            Dim reportPath As String = Path.Combine(PlugInManager.ReportsPath, "Logos")

            ' These two layouts print the number, ident and function of the first key row as
            ' single fields.
            If Texte = "OBSARIA" OrElse Texte = "VELDALIX" Then
                Dim ersteZeile = dt.Rows(0)
                parameters.Add(New ReportParameter("Schluesselnummer", ersteZeile("NummerOhneAnzahl").ToString))
                parameters.Add(New ReportParameter("NameAusgabe", ersteZeile("ident").ToString))
                parameters.Add(New ReportParameter("Funktion", ersteZeile("dstnrk").ToString))
            End If

            Dim LogoFiles() As String = Directory.GetFiles(reportPath, "LogoSMKopf.*")
            If LogoFiles.Length > 0 Then
                parameters.Add(New ReportParameter("LogoSMKopf", "file://" & LogoFiles(0)))
            Else
                ' With no logo present, the built-in resource is written as LogoSMKopf.png, so
                ' later loads find it through the file search above.
                My.Resources.Resources.LogoSMKopf.Save(reportPath & "\LogoSMKopf.png")

                MsgBox("Es wurde kein Logo gefunden." & vbCr &
                       "Das Standartlogo wurde als ""LogoSMKopf.png"" erstellt.", MsgBoxStyle.Information)

                parameters.Add(New ReportParameter("LogoSMKopf", "file://" & reportPath & "\LogoSMKopf.png"))
            End If
            ReportViewer1.LocalReport.SetParameters(parameters)
            ReportViewer1.RefreshReport()

            m_datasource.CloseConnection()
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Ausgabeliste" & ex.Message, MsgBoxStyle.Information)
        Finally
            ' The connection is closed again here, so it is also closed when an exception skips
            ' the call above.
            m_datasource?.CloseConnection()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the display name of the holder of the assignments mapped to m_pnr. It scans those
    ''' rows in order and stops at the first one with a PERSONAL_ID or a FirmenID, checking
    ''' PERSONAL_ID first in each row. A person yields ident from T_FMS_PERSON, and a company yields
    ''' Firma from T_FIRMENVERWALTUNG. If no row has either value, the flag stays False and an empty
    ''' PNR is looked up.
    ''' </summary>
    Public Function GetNamePersonFirma() As String


        Dim listpnr As String = m_DicPNRKeyIDs(m_pnr)
        Dim Sql As String = "Select * from T_SCHLM_ZUWEISUNG_PERSONAL WHERE ID IN(" & IdListe(listpnr) & ")"
        Dim ispersonale As Boolean
        Dim firmaid As String = ""
        Dim dt = m_datasource.RunQuery(Sql)
        If dt.Rows.Count > 0 Then
            For Each row As DataRow In dt.Rows
                If row.Item("PERSONAL_ID").ToString() <> "" Then
                    ispersonale = False
                    firmaid = row.Item("PERSONAL_ID")
                    Exit For
                End If

                If row.Item("FirmenID").ToString() <> "" Then
                    ispersonale = True
                    firmaid = row.Item("FirmenID")
                    Exit For
                End If
            Next
        End If
        ' Here ispersonale is True for the company case, as set above, so the company table is
        ' queried.
        If ispersonale Then
            Sql = "Select Firma from T_FIRMENVERWALTUNG where autoid = '" & firmaid.Replace("'", "''") & "'"
            Dim ErsatzWert = m_datasource.GetValue(Sql)
            ' When GetValue yields Nothing, an empty string is returned instead, and the report
            ' shows no name.
            If ErsatzWert IsNot Nothing Then
                Return ErsatzWert.ToString
            Else

                Return ""
            End If
        Else
            Sql = "Select ident from T_FMS_PERSON where PNR = '" & firmaid.Replace("'", "''") & "'"
            Dim ErsatzWert = m_datasource.GetValue(Sql)
            If ErsatzWert IsNot Nothing Then
                Return ErsatzWert.ToString
            Else
                Return ""
            End If
        End If

    End Function

    ''' <summary>
    ''' Parses each comma-separated part as a Long and rejoins the values without spaces, so " 12,
    ''' 007" becomes "12,7". Any non-numeric or empty part makes Long.Parse throw, which keeps text
    ''' out of the IN clauses. The invariant culture keeps the digits independent of regional
    ''' settings.
    ''' </summary>
    Private Shared Function IdListe(ids As String) As String
        Return String.Join(",", ids.Split(","c).Select(Function(s) Long.Parse(s.Trim(), Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)))
    End Function
End Class
