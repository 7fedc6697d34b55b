Imports System.Data.Common
Imports TORTERIO.XMLStructure

''' <summary>
''' Sub-key numbers for the key assignments just made (SMSchluesselPerson). Runs inside the caller's
''' transaction: OK writes the chosen numbers to the assignments and their history, the caller commits.
''' </summary>
Public Class FUnterschluessel
    Inherits Form

    ''' <summary>
    ''' Shared with the caller, so the updates made on OK run inside the caller's open transaction.
    ''' </summary>
    Private ReadOnly m_ds As TORTERIODataSource
    Private ReadOnly m_SAId As Integer
    Private ReadOnly m_KNr As String
    ''' <summary>
    ''' One row per assignment (id, name, unterschluessel). The grid is bound to it, so cell edits
    ''' land here and cmdOK_Click reads them back.
    ''' </summary>
    Private ReadOnly m_dt As DataTable
    Friend WithEvents dgZuweisungen As New DataGridView
    Friend WithEvents cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Right}
    Friend WithEvents cmdAbbrechen As New Button With {.Text = "Abbrechen", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal ds As TORTERIODataSource, ByVal SAId As Integer, ByVal Vorgabe As Object, ByVal KNr As String, ByVal Anzahl As String, ByVal Name As String, ByVal ZuweisungIds As List(Of String))
        m_ds = ds : m_SAId = SAId : m_KNr = KNr
        Text = "Unterschlüsselnummer vergeben - Schlüssel " & KNr & " (" & Anzahl & ") an " & Name
        Size = New Size(520, 360)
        ' CInt throws on a non-numeric id. DefaultIfEmpty turns an empty list into {0}, so the IN
        ' clause never ends up empty.
        Dim ids = ZuweisungIds.Select(Function(x) CInt(x)).DefaultIfEmpty(0).ToList
        ' Each id becomes its own parameter, e.g. ids 7 and 9 give "in (@id0,@id1)". The name is
        ' the person's ident, or the firm name when no person is joined.
        m_dt = ds.RunQuery("select zuw.id, isnull(pers.ident, firma.firma) as name, zuw.schluessel_unternr as unterschluessel from t_schlm_zuweisung_personal zuw left join t_fms_person pers on pers.pnr = zuw.personal_id left join t_firmenverwaltung firma on firma.autoid = zuw.firmenid where zuw.id in (" & String.Join(",", ids.Select(Function(x, i) "@id" & i)) & ") order by zuw.id", ids.Select(Function(x, i) ds.GetNewParameter("@id" & i, x)).ToArray)
        ' Offers the sub-key numbers of key KNr that are not yet set on any assignment of this
        ' plant, whatever key that assignment has.
        Dim frei As DataTable = ds.RunQuery("select uschluessel_nr from t_schlm_schluessel_unterschluessel where anlagen_id = @said and schluessel_nr = @knr and uschluessel_nr not in (select schluessel_unternr from t_schlm_zuweisung_personal where anlagen_id = @said and schluessel_unternr is not null) order by uschluessel_nr", ds.GetNewParameter("@said", SAId), ds.GetNewParameter("@knr", KNr))
        ' The blank first entry lets a row be left without a sub-key. OK skips blank values.
        Dim leer = frei.NewRow() : leer(0) = "" : frei.Rows.InsertAt(leer, 0)
        ' Only the two columns added below are shown, so the id stays hidden.
        dgZuweisungen.AutoGenerateColumns = False
        dgZuweisungen.AllowUserToAddRows = False
        dgZuweisungen.Dock = DockStyle.Fill
        dgZuweisungen.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "colName", .HeaderText = "Person / Firma", .DataPropertyName = "name", .ReadOnly = True, .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill})
        dgZuweisungen.Columns.Add(New DataGridViewComboBoxColumn With {.Name = "colUnterschluessel", .HeaderText = "Unterschlüssel", .DataPropertyName = "unterschluessel", .DataSource = frei, .DisplayMember = "uschluessel_nr", .ValueMember = "uschluessel_nr", .Width = 150})
        dgZuweisungen.DataSource = m_dt
        Dim panButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        panButtons.Controls.AddRange({cmdOK, cmdAbbrechen})
        Controls.Add(dgZuweisungen)
        Controls.Add(panButtons)
        CancelButton = cmdAbbrechen
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Commits the cell still being edited into m_dt, otherwise the last choice would be
        ' missed.
        dgZuweisungen.EndEdit()
        ' Example: "3", "" and "3" give a list of 2 but only 1 distinct value, so the message is
        ' shown and nothing is written.
        Dim vergeben = m_dt.Rows.Cast(Of DataRow).Select(Function(r) r("unterschluessel").ToString).Where(Function(u) u <> "").ToList
        If vergeben.Count <> vergeben.Distinct.Count Then
            MsgBox("Ein Unterschlüssel kann nur einmal vergeben werden.", MsgBoxStyle.Exclamation)
            Return
        End If
        ' Rows left blank keep their stored sub-key, because only non-empty values are written.
        For Each r As DataRow In m_dt.Rows
            Dim unr As String = r("unterschluessel").ToString
            If unr <> "" Then
                m_ds.ExcecuteNonQuery("update t_schlm_zuweisung_personal set schluessel_unternr = @unr where id = @id", m_ds.GetNewParameter("@unr", unr), m_ds.GetNewParameter("@id", r("id")))
                DBLayer.UpdateHistorieErweitertUnterschluessel(m_ds, m_SAId, CInt(r("id")), unr)
            End If
        Next
        ' Setting DialogResult closes the modal form and reports OK to the caller. Cancel returns
        ' without any write.
        DialogResult = DialogResult.OK
    End Sub
End Class
