''' <summary>
''' A dialog for changing the stored quantity of one key in one locking system. The constructor
''' keeps the data source and identifiers. On load, the form reads the key's row and its number of
''' personnel assignments, sets the lower limit of tbAnzahl from lost, defective and assigned keys,
''' and remembers the starting value. Saving first asks for a yes/no confirmation. It then writes
''' the new quantity and adds two history records whose wording depends on whether the quantity went
''' down.
''' </summary>
Public Class FSchluesselPlusMinus
    Dim m_ds As TORTERIO.XMLStructure.TORTERIODataSource
    Dim m_SAID As Integer
    Dim m_SchluesselAutoid As Integer
    Dim m_Schliessanlage As String
    Dim m_ZylinderNr As String
    ''' <summary>
    ''' The quantity as loaded, compared on save to choose the history wording; stays zero if the
    ''' query returned no row.
    ''' </summary>
    Dim m_AnzahlAlt As Decimal
    Public Sub New(ds As TORTERIO.XMLStructure.TORTERIODataSource, SchluesselAutoid As Integer, SAID As Integer, SchluesselNr As String, Schliessanlage As String, ZylinderNr As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ds = ds
        m_SchluesselAutoid = SchluesselAutoid
        m_SAID = SAID
        m_Schliessanlage = Schliessanlage
        m_ZylinderNr = ZylinderNr
        lbUeberschrift.Text = "die Anzahl von Schlüsselnummer " & SchluesselNr & " ändern"

    End Sub

    Private Sub FSchluesselPlusMinus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim strSQL As String = ""
            strSQL &= "select " & vbCrLf
            strSQL &= "t_schlm_schluessel.schluessel_nr, t_schlm_schluessel.id, t_schlm_schluessel.schl_name, t_schlm_schluessel.art," & vbCrLf
            strSQL &= "t_schlm_schluessel.schl_anzahl, t_schlm_schluessel.schl_verlust, t_schlm_schluessel.schl_defekt," & vbCrLf
            strSQL &= "scnt.cnt_vergeben as ver_key,'' as freie_schluessel from t_schlm_schluessel" & vbCrLf
            strSQL &= "left join " & vbCrLf
            ' The subquery counts personnel assignments per key number and system; the left join
            ' keeps keys that have no assignments.
            strSQL &= "(select count(spers.schluessel_nr)  as cnt_vergeben,spers.schluessel_nr,spers.anlagen_id " & vbCrLf
            strSQL &= "from t_schlm_zuweisung_personal as spers" & vbCrLf
            strSQL &= "group by spers.schluessel_nr, spers.anlagen_id " & vbCrLf
            strSQL &= ") as scnt " & vbCrLf
            strSQL &= "on t_schlm_schluessel.schluessel_nr = scnt.schluessel_nr AND t_schlm_schluessel.anlagen_id=scnt.anlagen_id" & vbCrLf
            strSQL &= "where t_schlm_schluessel.anlagen_id =" & m_SAID & vbCrLf
            strSQL &= "and t_schlm_schluessel.id ='" & m_SchluesselAutoid & "'"

            Dim dtTemp As DataTable = m_ds.RunQuery(strSQL)
            If dtTemp.Rows.Count > 0 Then
                Dim r As DataRow = dtTemp.Rows(0)
                ' The quantity cannot go below the keys already accounted for, e.g. 1 lost + 1
                ' defective + 3 assigned gives a minimum of 5.
                tbAnzahl.Minimum = Val(r("schl_verlust").ToString) + Val(r("schl_defekt").ToString) + Val(r("ver_key").ToString)
                ' The maximum is set before the value so that any large stored quantity fits
                ' within the range.
                tbAnzahl.Maximum = Integer.MaxValue
                tbAnzahl.Value = Val(r("schl_anzahl").ToString)
                m_AnzahlAlt = tbAnzahl.Value
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FSchluesselPlusMinus), "Fehler " & vbNewLine & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            If MsgBox("Wollen Sie die Anzahl der Schlüssel wirklich ändern?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If DBLayer.UpdateSchluesselAnzahl(m_ds, CStr(m_SchluesselAutoid), CInt(tbAnzahl.Value.ToString)) Then
                    MsgBox("Anzahl geändert", MsgBoxStyle.Information)
                    ' An unchanged quantity counts as not reduced and is logged as an increase.
                    Dim bVerringert As Boolean = tbAnzahl.Value < m_AnzahlAlt
                    ' The text carries the new quantity, e.g. "Anzahl wurde erhöht(7)".
                    DBLayer.InsertHistorie("", "", m_ds, DBLayer.GetKeyNrFromID(m_ds, CStr(m_SchluesselAutoid)), CStr(m_SAID), If(bVerringert, "Anzahl wurde verringert(", "Anzahl wurde erhöht(") & tbAnzahl.Value & ")", Now, False, m_SchluesselAutoid, "", "", "")
                    DBLayer.InsertHistorieErweitert(m_ds, m_SAID, "Schlüssel", If(bVerringert, "Anzahl Verringerung", "Anzahl Erhöhung"), m_ZylinderNr, "", "", "")
                    ' The result is set only after a successful update; if the update fails, the
                    ' dialog stays open.
                    Me.DialogResult = DialogResult.OK
                End If

            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FSchluesselPlusMinus), "Fehler beim Speichern " & vbNewLine & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' The caller gets Cancel and nothing is written.
        Me.DialogResult = DialogResult.Cancel
        Exit Sub

    End Sub
End Class
