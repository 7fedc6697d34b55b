' Lists, for the first selected room, which persons hold keys that fit cylinders on doors whose
' area record names that room as ZU_RAUM_INNEN, as valid at the date in dtp. LoadDaten runs a
' chain of nested queries: person/system pairs with key issues, then the keys issued to each
' person, then the cylinders assigned to each key, then the doors of each cylinder, and finally
' the current area record of each door. Key and cylinder lists are narrowed by DBLayer validity
' checks that receive the picker date. The grid is rebuilt on load, on refresh, on date change and
' through LoadDatenBeiWechsel.
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure
Imports RKVView.BLL
Public Class FRaumhistorie

    ''' <summary>
    ''' Connection used for every RunQuery call and handed to the DBLayer, FMSchluessel and FMPerson
    ''' helpers.
    ''' </summary>
    Private m_ds As TORTERIODataSource
    Private m_dt As DataTable
    Private m_RaumRKVID As String = ""

    Sub New(ds As TORTERIODataSource)
        InitializeComponent()
        m_ds = ds

        ' Only the columns added in LoadStruktur appear, so the extra columns of the bound
        ' DataTable stay hidden.
        dgZuweisungen.AutoGenerateColumns = False
    End Sub

    Private Sub FSortierung_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Columns must exist before LoadDaten binds the DataTable, otherwise nothing would be
            ' shown with auto-generation turned off.
            LoadStruktur()
            LoadDaten()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FRaumhistorie), "Fehler beim Laden " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadStruktur()
        Try

            ' The fourth argument of each call matches a column name of the DataTable built in
            ' LoadDaten, which is how each grid column finds its value.
            FMCommon.AddTextboxColumnToDG(Me.dgZuweisungen, "colSA", "SA", "schliessanlage", 10, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True)
            FMCommon.AddTextboxColumnToDG(Me.dgZuweisungen, "colIdent", "Personenname", "ident", 10, 150, DataGridViewAutoSizeColumnsMode.None, True, True)
            FMCommon.AddTextboxColumnToDG(Me.dgZuweisungen, "colSchluessel", "Schlüsselnr.", "schluessel_nr", 10, 120, DataGridViewAutoSizeColumnsMode.None, True, True)
            FMCommon.AddTextboxColumnToDG(Me.dgZuweisungen, "colzylinder", "Zylindernr.", "zylinder_nr", 10, 120, DataGridViewAutoSizeColumnsMode.None, True, True)
            FMCommon.AddTextboxColumnToDG(Me.dgZuweisungen, "colTuer", "Tür", "tuer", 10, 130, DataGridViewAutoSizeColumnsMode.None, True, True)
            FMCommon.AddTextboxColumnToDG(Me.dgZuweisungen, "colRaum", "Zu_Raum_Innen", "raumInnen", 10, 130, DataGridViewAutoSizeColumnsMode.None, True, True)
            FMCommon.AddTextboxColumnToDG(Me.dgZuweisungen, "colRaum", "Zu_Raum_Aussen", "raumAussen", 10, 130, DataGridViewAutoSizeColumnsMode.None, True, True)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FRaumhistorie), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a single-quoted SQL literal, e.g. O'Brien
    ''' becomes O''Brien; Nothing and DBNull become an empty string.
    ''' </summary>
    Private Shared Function SqlText(value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Private Sub LoadDaten()
        Try
            Dim hml As New ArrayList
            ' Only the first selected room ID is used; further selected IDs are ignored.
            Dim sal =
                    SmMain.
                m_SelRaumIDS

            If Not sal Is Nothing AndAlso sal.Length > 0 Then


                lbSelRaum.Text = sal(0)

                ' The grid is cleared first, so if any query below throws, the grid stays empty
                ' after the error is shown.
                dgZuweisungen.DataSource = Nothing
                Dim dt = New DataTable
                dt.Columns.Add("schliessanlage")
                dt.Columns.Add("Ident")
                dt.Columns.Add("Schluessel_nr")
                dt.Columns.Add("zylinder_nr")
                dt.Columns.Add("tuer")
                dt.Columns.Add("raumInnen")
                dt.Columns.Add("raumAussen")


                Dim sql As String = ""

                ' Collects each distinct person and locking system that has an 'Ausgabe' history
                ' entry; the room itself is matched later in the area query.
                sql &=
                    "select distinct erw.pnr as personal_id,erw.anlagenid as anlagen_id" & vbCrLf
                sql &=
                    "from T_SCHLM_HISTORIE_ERWEITERT erw" & vbCrLf
                sql &=
                    "left join T_SCHLM_ZUWEISUNG_ZYLINDER zZyl on zZyl.SCHLUESSEL_NR = erw.SCHLUESSELNR" & vbCrLf
                sql &=
                    "left join T_SCHLM_ZUWEISUNG_TUER_SONST zsonst on zZyl.ZYLINDER_NR = zsonst.ZYLINDER_NR" & vbCrLf
                sql &=
                    "and TUER_ID in (select rkv_id from QRR_TUER tuer where tuer.ZU_RAUM_INNEN='" & SqlText(sal(0)) & "')" &
                    vbCrLf
                sql &=
                    "where aktion2  ='Ausgabe'" & vbCrLf


                Dim dtAusgaben As DataTable = m_ds.RunQuery(sql)
                Dim schluesselquery As String = ""
                ' Holds keys of the form anlagen_id-zylindernr-schluessel_nr-personal_id, e.g.
                ' 3-Z12-S7-1001, so each combination yields at most one grid row.
                Dim AlreadySeen As New List(Of String)

                For Each schluessel As DataRow In dtAusgaben.Rows
                    ' Keys of this system that the person received through a 'Schlüssel'/'Ausgabe'
                    ' history entry.
                    schluesselquery =
                        "select * from t_schlm_schluessel where anlagen_id=" & schluessel("anlagen_id") & vbCrLf
                    schluesselquery &=
                        "and SCHLUESSEL_NR in (select SCHLUESSELNR  from T_SCHLM_HISTORIE_ERWEITERT zuw where zuw.pnr='" &
                        SqlText(schluessel("personal_id")) & "' and aktion='Schlüssel' and aktion2='Ausgabe')" & vbCrLf

                    Dim dtSchluessel As DataTable = m_ds.RunQuery(schluesselquery)

                    ' Narrows the issued keys to those DBLayer judges valid for this person at the
                    ' date chosen in dtp.
                    dtSchluessel =
                        DBLayer.WelcheSchluesselSindGueltig(m_ds, schluessel("anlagen_id"), dtSchluessel,
                                                            schluessel("personal_id").ToString,
                                                            dtp.Value.ToString)

                    For Each schl As DataRow In dtSchluessel.Rows

                        ' Cylinders that the history shows assigned to this key, one row per
                        ' distinct cylinder and key pair.
                        Dim zyluebergeordnetquery As String =
                            " select distinct zylindernr,schluesselnr from T_SCHLM_HISTORIE_ERWEITERT where ANLAGENID=" &
                            schluessel("anlagen_id") & " and SCHLUESSELNR='" & SqlText(schl("schluessel_nr")) & "'" & vbCrLf
                        zyluebergeordnetquery &=
                            "and aktion ='Zylinder/Schlüssel' and aktion2='Zuweisung'" & vbCrLf
                        Dim dtZylinder As DataTable = m_ds.RunQuery(zyluebergeordnetquery)
                        ' Drops cylinders that DBLayer does not judge valid at the chosen date.
                        dtZylinder = DBLayer.WelcheZylinderSindGueltig(m_ds, schluessel("anlagen_id"), dtZylinder, dtp.Value.ToString)

                        For Each zyl As DataRow In dtZylinder.Rows

                            ' Skips combinations that already produced a row, which also saves the
                            ' door and area queries for them.
                            If AlreadySeen.Contains(
                                schluessel("anlagen_id") & "-" & zyl("zylindernr") & "-" & schl("schluessel_nr") & "-" &
                                schluessel("personal_id")) Then
                                Continue For
                            End If

                            ' Doors assigned to this cylinder through 'Zylinder/Tür' history
                            ' entries; the door ID is read from the rkvid column.
                            Dim zylindertuerquery As String =
                                    "select * from T_SCHLM_HISTORIE_ERWEITERT where ANLAGENID=" & schluessel(
                                        "anlagen_id") & " and zylindernr='" & SqlText(zyl("zylindernr").ToString()) & "'" &
                                    vbCrLf
                            zylindertuerquery &=
                                "and aktion='Zylinder/Tür' and aktion2='Zuweisung'"

                            Dim dtTueren As DataTable = m_ds.RunQuery(zylindertuerquery)

                            For Each tuer As DataRow In dtTueren.Rows
                                Dim detailzuweisung As String

                                detailzuweisung = ""
                                ' Reads the current (END_DATE null) area record of the door,
                                ' limited to GEWERK_ID 47, and keeps it only when its
                                ' ZU_RAUM_INNEN attribute equals the selected room.
                                detailzuweisung &=
                                    " select rkv.GetAttValue(attributes,'ZU_RAUM_INNEN:') as zu_raum_innen,rkv.GetAttValue(attributes,'ZU_RAUM_AUSSEN:') as zu_raum_aussen" &
                                    vbCrLf
                                detailzuweisung &=
                                    " ,* from T_ITEMS_AREA " & vbCrLf
                                detailzuweisung &= " where END_DATE is null " & vbCrLf
                                detailzuweisung &= " and GEWERK_ID=47" & vbCrLf
                                detailzuweisung &=
                                    " and rkv_id='" &
                                    SqlText(tuer("rkvid")) &
                                    "'" & vbCrLf
                                detailzuweisung &=
                                    "and  rkv.GetAttValue(attributes,'ZU_RAUM_INNEN:')='" & SqlText(sal(0)) &
                                    "'" & vbCrLf

                                Dim dtDetails As DataTable = m_ds.RunQuery(detailzuweisung)


                                For Each ii As DataRow In dtDetails.Rows

                                    Dim row As DataRow = dt.NewRow
                                    row("schliessanlage") = FMSchluessel.GetSchliessanlage(m_ds, schluessel("anlagen_id"))("Name")
                                    ' Rows(0) assumes the personnel number resolves to a person;
                                    ' if none is found, the exception goes to the outer handler.
                                    Dim i2 As DataTable = FMPerson.GetPersonByPNR(m_ds, schluessel("personal_id"))
                                    ' Shows the trimmed name with the personnel number in
                                    ' brackets, e.g. "Miller (1001)".
                                    row("ident") =
                                        i2.Rows(0)("ident").ToString.TrimEnd(" ") & " (" & schluessel("personal_id") &
                                        ")"
                                    row("schluessel_nr") =
                                        schl("Schluessel_nr").ToString()
                                    row("Zylinder_nr") = zyl("zylindernr").ToString()
                                    row("tuer") = tuer("rkvid").ToString()
                                    row("rauminnen") = ii("zu_raum_innen")
                                    row("raumaussen") = ii("ZU_RAUM_AUSSEN")
                                    ' With two matching area rows for 3-Z12-S7-1001, the first is
                                    ' added and recorded, the second is skipped by this check.
                                    If Not AlreadySeen.Contains(
                                        schluessel("anlagen_id") & "-" & zyl("zylindernr") & "-" & schl("schluessel_nr") & "-" &
                                        schluessel("personal_id")) Then
                                        dt.Rows.Add(row)
                                    End If

                                    AlreadySeen.Add(
                                        schluessel("anlagen_id") & "-" & zyl("zylindernr") & "-" & schl("schluessel_nr") & "-" &
                                        schluessel("personal_id"))
                                Next


                            Next
                        Next
                    Next
                Next

                ' Binding happens only after all loops finish, so the grid shows the full result
                ' at once.
                dgZuweisungen.DataSource = dt
            Else
                ' With no room selected, the grid keeps whatever it showed before.
                lbSelRaum.Text = "Keine Auswahl"
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FRaumhistorie), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lets other code reload after the room selection in SmMain changes.
    ''' </summary>
    Public Sub LoadDatenBeiWechsel()
        LoadDaten()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        LoadDaten()
    End Sub

    ''' <summary>
    ''' Key and cylinder validity depend on this date, so every change reruns the full query chain.
    ''' </summary>
    Private Sub dtp_ValueChanged(sender As Object, e As EventArgs) Handles dtp.ValueChanged
        LoadDaten()
    End Sub
End Class
