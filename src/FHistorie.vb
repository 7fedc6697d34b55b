''' <summary>
''' A form that builds a per-date report of the doors and rooms reached by keys within the
''' installation chosen in cmbSA, and sends those rooms to the plugin manager for highlighting. On
''' load it fills the installation combo, defines the grid columns and picks the first search mode.
''' Changing the installation refills the person and key combos, and the search mode decides which
''' of the two is shown. cmdReportStart_Click runs a chain of SQL queries through m_ds, fills an
''' in-memory table and binds it to dgZuweisungen. The highlight button reads that bound table back,
''' so it depends on a report having been run first.
''' </summary>
Public Class FHistorie
    ''' <summary>
    ''' Data source that runs every SQL statement on this form through RunQuery.
    ''' </summary>
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource
    ''' <summary>
    ''' Only assigned by LoadDaten; the report binds its own local table instead.
    ''' </summary>
    Private m_dt As DataTable
    ''' <summary>
    ''' Security policy handed to DBLayer.GetComboSA when the installation combo is filled.
    ''' </summary>
    Private m_SecPol As DRARALIOSecurityPolicy
    ''' <summary>
    ''' Receives the PublishInformation calls that highlight rooms or clear their highlighting.
    ''' </summary>
    Private m_PluginManager As TORTERIO.PlugInLib.PlugInManager

    Public Sub New(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource, ByVal SecPol As DRARALIOSecurityPolicy, ByVal pluginManager As TORTERIO.PlugInLib.PlugInManager)
        InitializeComponent()
        m_ds = ds
        m_SecPol = SecPol
        m_PluginManager = pluginManager
        ' Turned off so the grid shows only the columns added in LoadStruktur and not one per
        ' column of the bound table.
        dgZuweisungen.AutoGenerateColumns = False
    End Sub
    Private Sub FHistorie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadComboSA()
            LoadStruktur()
            ' Changing the index raises cmbSuche.SelectedIndexChanged, which sets which combo is
            ' visible for the first item.
            cmbSuche.SelectedIndex = 0
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), "Fehler beim Laden " & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadComboSA()
        Try
            ' The returned combo replaces the designer instance, so later reads of cmbSA go to
            ' whatever DBLayer hands back.
            cmbSA = DBLayer.GetComboSA(m_ds, cmbSA, "", m_SecPol, "Schluessel", "", False)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadComboPers()
        Try
            ' The installation's SelectedValue is passed unchanged; the result must have "ident"
            ' and "pnr" columns for the bindings below.
            Dim patt As DataTable = DBLayer.GetPersZurSA(m_ds, cmbSA.SelectedValue)
            cmbPers.DisplayMember = "ident"
            cmbPers.ValueMember = "pnr"
            ' DisplayMember and ValueMember are set before DataSource so the binding uses them
            ' straight away.
            cmbPers.DataSource = patt
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), "Fehler beim Füllen der Combo Person " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadComboSchluessel()
        Try
            Dim patt As DataTable = DBLayer.GetSchluesselZurSAZuw(m_ds, cmbSA.SelectedValue)
            cmbSchluessel.DisplayMember = "schluessel_nr"
            cmbSchluessel.ValueMember = "schluessel_nr"
            ' SelectedValue of this combo is the key number, which the report query in key mode
            ' relies on.
            cmbSchluessel.DataSource = patt
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), "Fehler beim Füllen der Combo Person " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadStruktur()
        Try
            ' The fourth argument of each call matches a column of the report table built in
            ' cmdReportStart_Click, which is how values reach the grid.
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colSA", "SA", "SAName", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colIdent", "Personenname", "ident", 10, 150, DataGridViewAutoSizeColumnsMode.None, True, True)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colSchluessel", "Schlüsselnr.", "schluessel_nr", 10, 120, DataGridViewAutoSizeColumnsMode.None, True, True)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colzylinder", "Zylindernr.", "zylinder_nr", 10, 120, DataGridViewAutoSizeColumnsMode.None, True, True)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colTuer", "Tür", "tuer", 10, 130, DataGridViewAutoSizeColumnsMode.None, True, True)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colRaum", "Zu_Raum_Innen", "raumInnen", 10, 130, DataGridViewAutoSizeColumnsMode.None, True, True)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colRaum", "Zu_Raum_Aussen", "raumAussen", 10, 130, DataGridViewAutoSizeColumnsMode.None, True, True)

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadDaten()
        Try
            Dim stQuery As String = "select * from "
            ' The query result replaces the grid's data source.
            m_dt = m_ds.RunQuery(stQuery)
            dgZuweisungen.DataSource = m_dt
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgZuweisungen_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgZuweisungen.CellContentClick

    End Sub

    ''' <summary>
    ''' Both combos are reloaded on every installation change so that the persons and keys on offer
    ''' belong to the chosen installation.
    ''' </summary>
    Private Sub cmbSA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSA.SelectedIndexChanged
        Try
            LoadComboPers()
            LoadComboSchluessel()
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only the exact text "Person" shows the person controls; any other item shows the key
    ''' controls instead.
    ''' </summary>
    Private Sub cmdSuche_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSuche.SelectedIndexChanged
        Try
            If cmbSuche.Text = "Person" Then
                'Sichtbarkeit von Comboboxen anpassen 
                cmbPers.Visible = True
                lbPers.Visible = True
                cmbSchluessel.Visible = False
                lbSchluessel.Visible = False

            Else
                cmbPers.Visible = False
                lbPers.Visible = False
                cmbSchluessel.Visible = True
                lbSchluessel.Visible = True
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    'Textwert für die Verwendung in einem SQL-Stringliteral maskieren
    Private Shared Function SqlText(ByVal value As Object) As String
        ' Doubles single quotes so a value stays inside its quoted literal, e.g. O'Neil becomes
        ' O''Neil; Convert.ToString turns Nothing into an empty string.
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    ''' <summary>
    ''' Builds the report table for the chosen mode and date. Every query is concatenated text;
    ''' numeric installation ids pass through CInt and text values through SqlText.
    ''' </summary>
    Private Sub cmdReportStart_Click(sender As Object, e As EventArgs) Handles cmdReportStart.Click
        Try
            'variable um Berichtsstring zu erstellen
            Dim stQuery As String = ""
            Dim ListSchluesselnr As New List(Of String)
            Dim summeAusgaeben As Integer = 0
            Dim summeRueckgaben As Integer = 0
            Dim listZylinderSumme As New ArrayList


            ' Columns added by name only default to String, so every grid value is stored as text.
            Dim liste As DataTable = New DataTable


            liste.Columns.Add("SAName")
            liste.Columns.Add("Ident")
            liste.Columns.Add("Schluessel_nr")
            liste.Columns.Add("zylinder_nr")
            liste.Columns.Add("tuer")
            liste.Columns.Add("raumInnen")
            liste.Columns.Add("raumAussen")

            'Anpeupsel einstellen nach Ausgabe Liste
            If cmbSuche.Text = "Person" Then

                'Einzelpersonsuche  
                dgZuweisungen.DataSource = Nothing
                ' Selects the installation's keys that appear in the personnel assignments of the
                ' chosen person.
                stQuery &= "select * from t_schlm_schluessel where anlagen_id=" & CInt(cmbSA.SelectedValue) & vbNewLine
                stQuery &= "and SCHLUESSEL_NR in (select SCHLUESSEL_NR  from T_SCHLM_ZUWEISUNG_PERSONAL zuw where zuw.PERSONAL_ID='" & SqlText(cmbPers.SelectedValue) & "')" & vbNewLine

                Dim patt As DataTable = m_ds.RunQuery(stQuery)
                ' The date goes in as DateTimePicker1.Value.ToString, so its text follows the
                ' current culture.
                Dim usedKeys As DataTable = DBLayer.WelcheSchluesselSindGueltig(m_ds, cmbSA.SelectedValue, patt, cmbPers.SelectedValue, DateTimePicker1.Value.ToString)
                Dim listAdressenAusgabe As New List(Of String)
                ' Nesting runs key, then valid cylinder, then door, then door detail, and one
                ' output row is written per innermost row. For example, one key with two valid
                ' cylinders, each with one door having one detail row, gives two report rows.
                For Each rowSchluessel As DataRow In usedKeys.Rows
                    ' Cylinders come from history entries where the cylinder/key action is an
                    ' assignment; distinct removes repeated pairs.
                    Dim stQueryZyl As String = " select distinct zylindernr,schluesselnr from T_SCHLM_HISTORIE_ERWEITERT where ANLAGENID=" & CInt(cmbSA.SelectedValue) & " and SCHLUESSELNR='" & SqlText(rowSchluessel("schluessel_nr")) & "'" & vbNewLine
                    stQueryZyl &= "and aktion ='Zylinder/Schlüssel' and aktion2='Zuweisung'" & vbNewLine
                    Dim ZylinderzumSchluessel As DataTable = m_ds.RunQuery(stQueryZyl)
                    'Aus Zylinderliste den gültigen Zylinder herausfinden 
                    Dim ZylinderzumSchluesselNrGueltig As DataTable = DBLayer.WelcheZylinderSindGueltig(m_ds, cmbSA.SelectedValue, ZylinderzumSchluessel, DateTimePicker1.Value.ToString)
                    For Each rowZylinder As DataRow In ZylinderzumSchluesselNrGueltig.Rows
                        listAdressenAusgabe.Add(rowZylinder("zylindernr").ToString)
                        ' Doors are found through their assigned cylinder within the same
                        ' installation.
                        Dim stTuer As String = "select * from T_SCHLM_ZUWEISUNG_TUER_SONST where ANLAGEN_ID=" & CInt(cmbSA.SelectedValue) & " and zylinder_nr='" & SqlText(rowZylinder("zylindernr").ToString) & "'"
                        Dim dtTueren As DataTable = m_ds.RunQuery(stTuer)
                        For Each RowKeyInDoor As DataRow In dtTueren.Rows
                            Dim stDoorDetail As String = ""
                            ' rkv.GetAttValue pulls the inner and outer room out of the attributes
                            ' column; only rows with no END_DATE, GEWERK_ID 47 and this door id
                            ' are returned.
                            stDoorDetail &= " select rkv.GetAttValue(attributes,'ZU_RAUM_INNEN:') as zu_raum_innen,rkv.GetAttValue(attributes,'ZU_RAUM_AUSSEN:') as zu_raum_aussen" & vbNewLine
                            stDoorDetail &= " ,* from T_ITEMS_AREA " & vbNewLine
                            stDoorDetail &= " where END_DATE is null " & vbNewLine
                            stDoorDetail &= " and GEWERK_ID=47" & vbNewLine
                            stDoorDetail &= " and rkv_id='" & SqlText(RowKeyInDoor("tuer_id")) & "'" & vbNewLine

                            Dim DetailtDoors As DataTable = m_ds.RunQuery(stDoorDetail)
                            For Each roeDoord As DataRow In DetailtDoors.Rows
                                Dim rowNew As DataRow = liste.NewRow
                                rowNew("SAName") = cmbSA.Text
                                ' Trailing spaces of the combo's display text are cut off so the
                                ' name shows without padding.
                                rowNew("ident") = cmbPers.Text.ToString.TrimEnd(" ")
                                rowNew("schluessel_nr") = rowSchluessel("Schluessel_nr").ToString
                                rowNew("Zylinder_nr") = rowZylinder("zylindernr").ToString
                                rowNew("tuer") = RowKeyInDoor("tuer_id").ToString
                                rowNew("rauminnen") = roeDoord("zu_raum_innen")
                                rowNew("raumaussen") = roeDoord("ZU_RAUM_AUSSEN")
                                liste.Rows.Add(rowNew)


                            Next
                        Next
                    Next
                Next

            Else
                ' Key mode only reports a key that is counted as still issued before the chosen
                ' date.
                If cmbSuche.Text = "Schlüssel" Then
                    summeAusgaeben = 0
                    summeRueckgaben = 0
                    stQuery = "select * from T_SCHLM_HISTORIE_ERWEITERT where anlagenid=" & CInt(cmbSA.SelectedValue) & vbNewLine
                    stQuery &= " and aktion='Schlüssel' and Schluesselnr='" & SqlText(cmbSchluessel.SelectedValue) & "'" & vbNewLine
                    ' The date is formatted with the invariant culture and converted with style
                    ' 126 (ISO 8601), so parsing does not depend on the client's culture. Only
                    ' history strictly before that moment counts.
                    stQuery &= " and  crdat  < convert(datetime,'" & DateTimePicker1.Value.ToString("yyyy-MM-dd'T'HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "',126)"
                    Dim patt As DataTable = m_ds.RunQuery(stQuery)
                    ' A row whose aktion2 contains "Ausgabe" counts as an issue, otherwise one
                    ' containing "Rückgabe" counts as a return, and any other row is ignored.
                    For Each row As DataRow In patt.Rows
                        If row("aktion2").ToString.Contains("Ausgabe") Then
                            summeAusgaeben += 1
                        Else
                            If row("aktion2").ToString.Contains("Rückgabe") Then
                                summeRueckgaben += 1
                            End If
                        End If
                    Next
                    ' Example: 3 issues and 2 returns continue; 2 and 2, or no issues at all,
                    ' clear the grid. Exit Sub skips the binding after the branches, so the grid
                    ' stays empty.
                    If summeAusgaeben = summeRueckgaben OrElse summeAusgaeben = 0 Then
                        dgZuweisungen.DataSource = Nothing
                        Exit Sub
                    End If

                    Dim listAdressenausgabeSchluesselnr As New List(Of String)
                    ' Unlike person mode, the cylinders here are not filtered by date validity;
                    ' every assigned cylinder of the key is used.
                    Dim stQueryZyl2 As String = " select distinct zylindernr,schluesselnr from T_SCHLM_HISTORIE_ERWEITERT where ANLAGENID=" & CInt(cmbSA.SelectedValue) & " and SCHLUESSELNR='" & SqlText(cmbSchluessel.SelectedValue) & "'" & vbNewLine
                    stQueryZyl2 &= "and aktion ='Zylinder/Schlüssel' and aktion2='Zuweisung'" & vbNewLine
                    Dim dtZylinder As DataTable = m_ds.RunQuery(stQueryZyl2)
                    For Each rowZylinderByGroup As DataRow In dtZylinder.Rows
                        listAdressenausgabeSchluesselnr.Add(rowZylinderByGroup("zylindernr").ToString)
                        Dim stTuer2 As String = "select * from T_SCHLM_ZUWEISUNG_TUER_SONST where ANLAGEN_ID=" & CInt(cmbSA.SelectedValue) & " and zylinder_nr='" & SqlText(rowZylinderByGroup("zylindernr").ToString) & "'"
                        Dim dtTueren2 As DataTable = m_ds.RunQuery(stTuer2)
                        For Each RowKeyInDoor As DataRow In dtTueren2.Rows
                            Dim stDoorDetail As String = ""
                            stDoorDetail &= " select rkv.GetAttValue(attributes,'ZU_RAUM_INNEN:') as zu_raum_innen,rkv.GetAttValue(attributes,'ZU_RAUM_AUSSEN:') as zu_raum_aussen" & vbNewLine
                            stDoorDetail &= " ,* from T_ITEMS_AREA " & vbNewLine
                            stDoorDetail &= " where END_DATE is null " & vbNewLine
                            stDoorDetail &= " and GEWERK_ID=47" & vbNewLine
                            stDoorDetail &= " and rkv_id='" & SqlText(RowKeyInDoor("tuer_id")) & "'" & vbNewLine

                            Dim DetailtDoors As DataTable = m_ds.RunQuery(stDoorDetail)
                            For Each roeDoord As DataRow In DetailtDoors.Rows
                                Dim rowNew As DataRow = liste.NewRow
                                rowNew("SAName") = cmbSA.Text
                                ' No person is chosen in this mode, so the name column is left
                                ' empty.
                                rowNew("ident") = ""
                                rowNew("schluessel_nr") = cmbSchluessel.SelectedValue
                                rowNew("Zylinder_nr") = rowZylinderByGroup("zylindernr").ToString
                                rowNew("tuer") = RowKeyInDoor("tuer_id").ToString
                                rowNew("rauminnen") = roeDoord("zu_raum_innen")
                                rowNew("raumaussen") = roeDoord("ZU_RAUM_AUSSEN")
                                liste.Rows.Add(rowNew)

                            Next
                        Next

                    Next


                End If
            End If
            ' Reached after either mode; an unknown mode text binds the empty table with columns
            ' only.
            dgZuweisungen.DataSource = liste
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears every room of the installation's doors, then publishes each report row's inner room
    ''' with the key number as a property, then sends a final event to redraw the coloured rooms.
    ''' </summary>
    Private Sub cmdRaeumeHervorheben_Click(sender As Object, e As EventArgs) Handles cmdRaeumeHervorheben.Click
        Try
            Dim Properties As New Dictionary(Of String, TORTERIO.PropertyValue)
            Dim prop As TORTERIO.PropertyValue
            Dim st As String = ""

            st &= "select  rkv.GetAttValue(ATTRIBUTES,'ZU_RAUM_INNEN:') as rauminnen from T_ITEMS_AREA" & vbNewLine
            ' The rooms come from all doors assigned in the installation, not just those in the
            ' report, so earlier highlights in that installation are reset as well.
            st &= "where GEWERK_ID = 47 and END_DATE is null and rkv_id in (select TUER_ID from T_SCHLM_ZUWEISUNG_TUER_SONST where anlagen_id=" & CInt(cmbSA.SelectedValue) & ")" & vbNewLine

            Dim Räume As DataTable = m_ds.RunQuery(st)

            For Each RowRäume As DataRow In Räume.Rows
                ' Nothing as the property list is what is published for each room before the
                ' report rows are marked.
                m_PluginManager.PublishInformation("GarlaRen.DRARALIODataCollector", "Schlüsselzugang", RowRäume("rauminnen").ToString, Nothing)
                'wenn kein gewerk (aller räume) mehr markiert sein soll, für diesen eine leere eigenschaftsliste publishen
                Properties = New Dictionary(Of String, TORTERIO.PropertyValue)
            Next


            ' Needs the grid to be bound to the DataTable left by cmdReportStart_Click.
            Dim dt As DataTable = dgZuweisungen.DataSource

            For Each row As DataRow In dt.Rows
                ' The key number from the report row becomes the value of the highlighting
                ' property.
                prop = New TORTERIO.PropertyValue("Schluesselmanagement", row("schluessel_nr"), "Schlüsselzugang", "Schlüsselzugang", "Schlüsselhervorhebung", GetType(String).FullName)
                ' A fresh dictionary is created after every publish, so Add never meets a
                ' duplicate name.
                Properties.Add(prop.Name, prop)


                ' The inner room value is passed as the raw cell object, unlike the string used in
                ' the clearing loop above.
                m_PluginManager.PublishInformation("GarlaRen.DRARALIODataCollector", "Schlüsselzugang", row("rauminnen"), Properties)
                'wenn kein gewerk (aller räume) mehr markiert sein soll, für diesen eine leere eigenschaftsliste publishen
                Properties = New Dictionary(Of String, TORTERIO.PropertyValue)

            Next



            'mit diesem Event wird eine Neuzeichnung der Auswahl der aktiven Räume angestoßen ohne die Selectionchangehandler des RKV zu aktivieren(AreaID wird von null in einen leeren string verwurstet und geht dann im Globserver kaputt)
            m_PluginManager.PublishInformation("Eigenschaftenfärbung", "Schluesselmanagement", Nothing, Nothing)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), " " & vbNewLine & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same room query and Nothing publishes as the clearing step of
    ''' cmdRaeumeHervorheben_Click, without marking any room again and without the final redraw
    ''' event.
    ''' </summary>
    Private Sub cmdRemoveHervorhebung_Click(sender As Object, e As EventArgs) Handles cmdRemoveHervorhebung.Click
        Try

            Dim Properties As New Dictionary(Of String, TORTERIO.PropertyValue)
            Dim prop As TORTERIO.PropertyValue
            Dim st As String = ""

            st &= "select  rkv.GetAttValue(ATTRIBUTES,'ZU_RAUM_INNEN:') as rauminnen from T_ITEMS_AREA" & vbNewLine
            ' Uses the same installation filter as the highlighting, so it clears exactly the
            ' rooms that highlighting can mark.
            st &= "where GEWERK_ID = 47 and END_DATE is null and rkv_id in (select TUER_ID from T_SCHLM_ZUWEISUNG_TUER_SONST where anlagen_id=" & CInt(cmbSA.SelectedValue) & ")" & vbNewLine


            Dim Räume As DataTable = m_ds.RunQuery(st)

            For Each RowRäume As DataRow In Räume.Rows
                m_PluginManager.PublishInformation("GarlaRen.DRARALIODataCollector", "Schlüsselzugang", RowRäume("rauminnen").ToString, Nothing)

                'wenn kein gewerk (aller räume) mehr markiert sein soll, für diesen eine leere eigenschaftsliste publishen
                Properties = New Dictionary(Of String, TORTERIO.PropertyValue)
            Next
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FHistorie), " " & vbNewLine & ex.Message, ex)
        End Try

    End Sub
End Class
