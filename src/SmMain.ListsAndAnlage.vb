' Loads and filters the key, company and person lists shown for the locking system picked in
' cbSchliessanlage, and handles the actions on the locking-system grid and its context menu. Query
' results are kept in the class fields m_dtK, m_dtPers and m_dtZ. The FillList* methods rebind the
' grids from those tables through DataView row filters, so searching never goes back to the
' database. Remembered ids and scroll indexes (m_LastSelected_*, m_FirstVisibleRowIndex_*) and
' m_alteSAId carry the user's position across reloads. Every database path ends by closing the
' data source connection in a Finally block.
Imports TORTERIO.ADGV
Imports System.Data.SqlClient
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
Imports TORTERIO.DRARALIO
Imports TORTERIO.BLL.DRARALIO
Imports System.Drawing.Printing
Imports System.Drawing
Imports TORTERIO.RKVView.CommonUIControls
Imports TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider
Imports CommonUIControls

Partial Public Class SmMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

#Region "Declarations"

#End Region

#Region "Form Functions"

    ''' <summary>
    ''' Runs the key query only when a locking system is selected. FillListSchluessel and the column
    ''' visibility step still run without a selection, so the grid then shows whatever m_dtK already
    ''' held.
    ''' </summary>
    Public Sub FillSMSchluesselliste()
        Dim mSqlSchluessel As String
        Dim dt1 As DataTable
        Try
            If Not cbSchliessanlage.SelectedValue Is Nothing Then
                dgSchluessel.SuspendLayout()
                Dim ergebnis = False
                ' Assigned persons and cylinders are requested only when the checkbox is ticked
                ' and the setting allows it (it is passed True as its second argument). The
                ' resulting flag decides which SQL GetsqlSMSchluesselliste_lm builds.
                If Me.chkShowAssigns.Checked Then
                    ergebnis = TORTERIO.PropertyService.[Get](Of Boolean)("RKVView.Schluesselmanagement.GetZugewiesenePersonenInOverview", True)
                Else
                    ergebnis = False
                End If

                mSqlSchluessel = GetsqlSMSchluesselliste_lm(ergebnis)

                Dim anlId = cbSchliessanlage.SelectedValue
                dt1 = m_datasource.RunQueryTimeOut(mSqlSchluessel, DOC, m_datasource.GetNewParameter("@anlid", anlId))
                ' Keeps only keys whose ausdat is null. CopyToDataTable throws on an empty
                ' sequence, so when nothing is left, Clone supplies an empty table with the same
                ' columns.
                Dim q2 = From aqr In dt1 Where aqr.Field(Of Date?)("ausdat") Is Nothing Select aqr
                dt1 = If(q2.Count > 0, q2.CopyToDataTable(), dt1.Clone())

                ' The computed column has an empty expression, which leaves it writable so the
                ' loop below can fill it.
                dt1.Columns.Add("freie_schluessel", GetType(System.Int32), "")
                For Each trow As DataRow In dt1.Rows
                    ' Free keys = count − lost − defective − ver_key. Val turns a DBNull (empty
                    ' text) into 0, so 10, 1, DBNull and 3 give 10 − 1 − 0 − 3 = 6.
                    trow("freie_schluessel") = Val(trow("schl_anzahl").ToString()) - Val(trow("schl_verlust").ToString()) - Val(trow("schl_defekt").ToString()) - Val(trow("ver_key").ToString())
                Next
                m_dtK = dt1
                dgSchluessel.DataSource = m_dtK
                lbFilterKey.Text = "Anzahl: " & CStr(m_dtK.Rows.Count)

                ' -1 means no key was remembered. Otherwise the first grid row whose auto id
                ' matches the last selected key is reselected.
                If m_LastSelected_Id_Key <> -1 Then
                    For Each trow As DataGridViewRow In dgSchluessel.Rows
                        If trow.Cells(colKAutoId.Name).Value = m_LastSelected_Id_Key Then
                            trow.Selected = True
                            Exit For
                        End If
                    Next
                End If

                ' Scrolls back to the remembered first visible row only if that index still exists
                ' in the reloaded grid.
                If Not m_FirstVisibleRowIndex_Key = -1 And dgSchluessel.Rows.Count > m_FirstVisibleRowIndex_Key Then
                    dgSchluessel.FirstDisplayedScrollingRowIndex = m_FirstVisibleRowIndex_Key
                End If
                dgSchluessel.Focus()

                TabPageSchluessel.Text = "Schlüssel (" & CStr(dt1.Rows.Count) & ")"

            End If
            ' Rebinds the grid through the service provider with an unfiltered view of m_dtK and
            ' resets the count label.
            FillListSchluessel("")

            If Not Me.chkShowAssigns.Checked Then
                Me.dgSchluessel.Columns("colZugewiesenZylinder").Visible = False
                Me.dgSchluessel.Columns("colZugewiesenePersonen").Visible = False
            Else
                Me.dgSchluessel.Columns("colZugewiesenZylinder").Visible = True
                Me.dgSchluessel.Columns("colZugewiesenePersonen").Visible = True

            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SmMain), "Fehler beim Laden der Schlüsselliste" & vbNewLine & ex.Message, ex)
        Finally
            ' Runs even after an error, so the SuspendLayout above is always balanced and the
            ' connection is released.
            dgSchluessel.ResumeLayout()
            If m_datasource IsNot Nothing Then m_datasource.CloseConnection()
        End Try
    End Sub


    ''' <summary>
    ''' Delegates to LoadFirma with "beide". A failure is shown only as a generic message and leaves
    ''' the grid as it was.
    ''' </summary>
    Public Sub FillSMFirmenliste()
        Try
            dgFirma.SuspendLayout()
            LoadFirma("beide")

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Firmenliste", vbCritical)
            Exit Sub
        Finally
            dgFirma.ResumeLayout()
            If m_datasource IsNot Nothing Then m_datasource.CloseConnection()
        End Try
    End Sub

    Public Sub FillSMPersonenliste()
        Try
            dgPersonal.SuspendLayout()
            Dim mSqlTemp As String = ""
            ' The inner query counts assignments per person, company and reservation flag for the
            ' selected system; HAVING filters on anlagen_id, which is in the GROUP BY. When a row
            ' is a company assignment without a person, the isnull fallbacks fill PNR with the
            ' company AutoId, ident with the company name and personal_id with 'Firma'.
            mSqlTemp = mSqlTemp & "select isnull(t_fms_person.pnr,firma.AutoId) as PNR,isnull(rtrim(t_fms_person.ident),firma.Firma) as ident,t_fms_person.AUSDAT,t_fms_person.PENSDT,t_fms_person.abwvon,t_fms_person.abwbis," & vbCrLf
            mSqlTemp = mSqlTemp & " cnv.cnt, isnull(cnv.personal_id,'Firma') as personal_id,isnull(reservierung,0)  as reservierung from  " & vbCrLf
            mSqlTemp = mSqlTemp & "(" & vbCrLf
            mSqlTemp = mSqlTemp & "select count(t_schlm_zuweisung_personal.id) as cnt,t_schlm_zuweisung_personal.personal_id,t_schlm_zuweisung_personal.firmenid,isnull(reservierung,0) as reservierung from t_schlm_zuweisung_personal  " & vbCrLf
            mSqlTemp = mSqlTemp & vbTab & "group by t_schlm_zuweisung_personal.personal_id,t_schlm_zuweisung_personal.anlagen_id,firmenid,isnull(reservierung,0)" & vbCrLf
            ' CLng fails when no system is selected. The catch below then shows the load error
            ' message instead of querying.
            mSqlTemp = mSqlTemp & vbTab & "having t_schlm_zuweisung_personal.anlagen_id =" & CLng(cbSchliessanlage.SelectedValue) & vbCrLf
            mSqlTemp = mSqlTemp & ") as cnV" & vbCrLf
            mSqlTemp = mSqlTemp & "left join t_fms_person on cnV.personal_id = t_fms_person.pnr" & vbCrLf
            mSqlTemp = mSqlTemp & "left join T_FIRMENVERWALTUNG as firma on firma.AutoId = cnv.firmenid" & vbCrLf
            ' Person rows with dvernr 0 or 1 are kept. Company-only rows are kept too, because
            ' their joined person columns are null.
            mSqlTemp = mSqlTemp & "where (t_fms_person.dvernr=0 or t_fms_person.dvernr=1 or t_fms_person.dvernr is null)" & vbCrLf
            m_dtPers = m_datasource.RunQuery(mSqlTemp)
            dgPersonal.DataSource = m_dtPers
            lbFilterPers.Text = "Anzahl: " & CStr(m_dtPers.Rows.Count)
            ' Scrolling is restored only when rows exist and a position was remembered.
            If Not dgPersonal.Rows.Count = 0 Then
                If Not m_FirstVisibleRowIndex_Per = -1 Then
                    Me.dgPersonal.FirstDisplayedScrollingRowIndex = m_FirstVisibleRowIndex_Per
                End If
            End If
            dgPersonal.Focus()
            FillListPers("")

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Personalliste", vbCritical)
            Exit Sub
        Finally
            dgPersonal.ResumeLayout()
            If m_datasource IsNot Nothing Then m_datasource.CloseConnection()
        End Try
    End Sub
    ''' <summary>
    ''' Filter is not used. The grid always shows all current rows of m_dtZ, and the label shows the
    ''' table's row count.
    ''' </summary>
    Private Sub FillListZylinder(Optional ByVal Filter As String = "")
        Try
            Tools.DataGridViewServiceProvider.Fill(dgZylinder, New DataView(m_dtZ, "", "", DataViewRowState.CurrentRows))
            lbFilterZylinder.Text = "Anzahl: " & CStr(m_dtZ.Rows.Count)
        Catch ex As Exception
            MsgBox("Fehler beim Befüllen. " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Turns free text into one RowFilter joined with OR. Columns whose type full name equals
    ''' p_DataType get a Like match. Other columns, except DateTime ones, get an equality match only
    ''' when the text is numeric, with a comma changed to a dot. Example: "12" over a text column
    ''' name and an integer column anzahl gives "name Like '*12*' OR anzahl =12 ".
    ''' </summary>
    Private Sub FillListSchluessel(Optional ByVal Filter As String = "")
        Try
            ' The search box placeholder text counts as empty, so it shows the full list.
            If Filter <> String.Empty AndAlso Filter <> "Suchtext hier eingeben..." Then
                Dim strfilter As String = ""
                If Not m_dtK Is Nothing Then
                    For Each trow As DataColumn In m_dtK.Columns
                        If trow.DataType.FullName = p_DataType Then
                            strfilter = strfilter & trow.ColumnName & " Like '*" & Filter & "*' OR "
                        ElseIf trow.DataType.FullName <> GetType(DateTime).FullName Then
                            If IsNumeric(Filter) Then
                                strfilter = strfilter & trow.ColumnName & " =" & Filter.Replace(",", ".") & " OR "
                            End If
                        End If
                    Next
                    If strfilter <> String.Empty AndAlso Not m_dtK Is Nothing Then
                        ' Cuts the trailing "OR " (three characters); the remaining trailing space
                        ' does not affect the filter.
                        strfilter = strfilter.Substring(0, strfilter.Length - 3)
                        Dim filteredDV As New DataView(m_dtK, strfilter, "", DataViewRowState.CurrentRows)
                        Tools.DataGridViewServiceProvider.Fill(dgSchluessel, filteredDV)
                        lbFilterKey.Text = "Anzahl: " & CStr(filteredDV.Count)
                    Else
                        ' No column could take the text (for example, letters typed when there are
                        ' no p_DataType columns). Only the label changes, and the grid keeps its
                        ' previous rows.
                        lbFilterKey.Text = "keine Daten gefunden!"
                    End If
                End If

            Else
                If Not m_dtK Is Nothing Then
                    Tools.DataGridViewServiceProvider.Fill(dgSchluessel, New DataView(m_dtK, "", "", DataViewRowState.CurrentRows))
                    lbFilterKey.Text = "Anzahl: " & CStr(m_dtK.Rows.Count)
                End If
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Befüllen. " & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Same filter scheme as FillListSchluessel, applied to the person table m_dtPers and
    ''' dgPersonal.
    ''' </summary>
    Private Sub FillListPers(Optional ByVal Filter As String = "")
        Try
            If Filter <> String.Empty AndAlso Filter <> "Suchtext hier eingeben..." Then
                Dim strfilter As String = ""
                If Not m_dtPers Is Nothing Then
                    For Each trow As DataColumn In m_dtPers.Columns
                        If trow.DataType.FullName = p_DataType Then
                            strfilter = strfilter & trow.ColumnName & " Like '*" & Filter & "*' OR "
                        ElseIf trow.DataType.FullName <> GetType(DateTime).FullName Then
                            If IsNumeric(Filter) Then
                                strfilter = strfilter & trow.ColumnName & " =" & Filter.Replace(",", ".") & " OR "
                            End If
                        End If
                    Next
                    If strfilter <> String.Empty AndAlso Not m_dtPers Is Nothing Then
                        strfilter = strfilter.Substring(0, strfilter.Length - 3)
                        Dim filteredDV As New DataView(m_dtPers, strfilter, "", DataViewRowState.CurrentRows)
                        Tools.DataGridViewServiceProvider.Fill(dgPersonal, filteredDV)
                        lbFilterPers.Text = "Anzahl: " & CStr(filteredDV.Count)
                    Else
                        lbFilterPers.Text = "keine Daten gefunden!"
                    End If
                End If

            Else
                Tools.DataGridViewServiceProvider.Fill(dgPersonal, New DataView(m_dtPers, "", "", DataViewRowState.CurrentRows))
                lbFilterPers.Text = "Anzahl: " & CStr(m_dtPers.Rows.Count)
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Befüllen. " & ex.Message)

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Clicks on header cells (negative row or column index) are ignored. Otherwise the clicked
    ''' system id and scroll position are remembered, and the column decides the action: edit,
    ''' deactivate or reactivate, or open documents.
    ''' </summary>
    Private Sub smAnlagen_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgAnlagen.CellContentClick
        Try

            If e.RowIndex < 0 Then Return
            If e.ColumnIndex < 0 Then Return

            Dim row As DataGridViewRow = dgAnlagen.Rows(e.RowIndex)
            m_LastSelected_Id_SA = row.Cells(colSAAutoId.Name).Value
            m_FirstVisibleRowIndex_SA = dgAnlagen.FirstDisplayedScrollingRowIndex

            Dim cName As String = dgAnlagen.Columns(e.ColumnIndex).Name
            If cName = colSAName.Name Then
                Dim saEdit As New SMAnalgeEdit(m_datasource, ModeEnum.Bearbeiten, row.Cells("colSAAutoId").Value.ToString())
                Dim frmSA = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, saEdit, FormBorderStyle.FixedDialog)
                If frmSA.ShowDialog(Me) = DialogResult.OK Then
                    FillSMAnlagenliste()
                    ' The current combo selection is saved before LoadCBSchliessanlage rebinds the
                    ' combo. It is then put back so the user stays on the same system.
                    m_alteSAId = cbSchliessanlage.SelectedValue
                    LoadCBSchliessanlage("")
                    cbSchliessanlage.SelectedValue = m_alteSAId
                End If
            ElseIf cName = coldel.Name Then

                Dim dvRow = CType(row.DataBoundItem, DataRowView)
                Dim SAId As String = dvRow("id").ToString()

                ' An inactive system is only offered reactivation (inaktiv = 0). An active one
                ' goes to DelSA, which marks it inactive rather than removing rows.
                If Not IsDBNull(dvRow("inaktiv")) AndAlso dvRow("inaktiv") = True Then
                    If MsgBox("Die Schließanlagen ist inaktiv. Wollen Sie die Daten wieder aktiv setzen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        Dim cmdString As String = "update t_schlm_anlage set inaktiv = 0 where id=" & CLng(SAId)
                        m_datasource.ExcecuteNonQuery(cmdString)
                        LoadCBSchliessanlage("")
                        FillSMAnlagenliste()
                    End If

                Else
                    If MsgBox("Wollen Sie die Schließanlage wirklich löschen?" & vbNewLine & " Es werden ALLE Daten gelöscht!", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then


                        DelSA(SAId, row)
                    End If
                End If
            ElseIf cName = colDokumente.Name Then
                ' The document form allows writing if either the project-dependent policy or the
                ' general inherited policy allows it.
                Dim vSecPolicy As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.[GetInheritedSecPolicyProjectDependend](ProvidedName, m_rkvid)
                Dim sSecPolicy As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedName)

                ' The document key joins the property id and the system auto id with a hyphen, for
                ' example 5 and 17 give "5-17".
                Dim frm As FDoc = New FDoc(m_datasource, m_PlugInManager, DocCat, DOC, row.Cells("colSALiegId").Value & "-" & row.Cells("colSAAutoId").Value, vSecPolicy.AllowWrite Or sSecPolicy.AllowWrite)
                frm.DocServerPath = TORTERIO.PropertyService.[Get](Of String)("RKVView.Documents.DocServerPath", "L:\RKVView_Dokumente")
                frm.DocServerVerifyPath = TORTERIO.PropertyService.[Get](Of String)("RKVView.Documents.DocServerVerifyPath", "L:\RKVView_Dokumente\Verify")
                frm.DocServerTimeOut = TORTERIO.PropertyService.[Get](Of Integer)("RKVView.Documents.Timeout", 120)
                frm.DocServerUse = TORTERIO.PropertyService.[Get](Of Boolean)("RKVView.Documents.UseDocServer", True)
                frm.ShowDialog()
                frm.Dispose()
                ' Reloads after the document dialog closes. It passes Nothing as event args, so
                ' cmdReload_Click must not rely on them.
                cmdReload_Click(Me, Nothing)
            End If
        Catch ex As Exception

        Finally
            ' Reached on every branch, including after an exception, so the connection opened by
            ' any of the actions is closed.
            If m_datasource IsNot Nothing Then m_datasource.CloseConnection()
        End Try
    End Sub
    ''' <summary>
    ''' "Hinzufügen" is recognised by its display text, and the two blank form items by their Name.
    ''' </summary>
    Private Sub add_anlage_Click(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmnuSM.ItemClicked
        If e.ClickedItem.Text = "Hinzufügen" Then
            Dim saEdit As New SMAnalgeEdit(m_datasource, ModeEnum.Neu, "")
            Dim frmSA = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, saEdit, FormBorderStyle.FixedDialog)
            cmnuSM.Close()
            If frmSA.ShowDialog(Me) = DialogResult.OK Then
                FillSMAnlagenliste()
                m_alteSAId = cbSchliessanlage.SelectedValue
                LoadCBSchliessanlage("")
                ' The previous selection is put back only if one existed, because assigning
                ' Nothing to SelectedValue is avoided.
                If Not m_alteSAId Is Nothing Then cbSchliessanlage.SelectedValue = m_alteSAId
            End If


        ElseIf e.ClickedItem.Name = "LeeresFormularAusgabe" Then
            ' Opens one blank issue form per selected system, each shown modally in turn, with the
            ' system ID taken from the bound row.
            Dim rows = dgAnlagen.SelectedRows
            For Each trow As DataGridViewRow In rows
                Dim f As New Bestaetigung("LeereAusgabe", "0000", "0000", m_datasource, trow.DataBoundItem("ID"), Now, Nothing, "", 1, Nothing, False, False)
                Dim frm As Form = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, f, FormBorderStyle.FixedDialog)
                cmnuSM.Close()
                frm.ShowDialog(Me)
            Next


        ElseIf e.ClickedItem.Name = "LeeresFormularRückgabe" AndAlso dgAnlagen.SelectedRows.Count > 0 Then
            ' Only the first selected row is used for the blank return form; with none selected nothing opens.
            Dim f As New Bestaetigung("LeereRückgabe", "0000", "0000", m_datasource, dgAnlagen.SelectedRows(0).DataBoundItem("ID"), Now, Nothing, "", 1, Nothing, False, False)
            Dim frm As Form = CreateForm4UserControl("RKV-View Schlüsselmanagement", My.Resources.alsavex_24, f, FormBorderStyle.FixedDialog)
            cmnuSM.Close()
            frm.ShowDialog(Me)
        End If

    End Sub
    ''' <summary>
    ''' Soft-deletes a system by setting inaktiv = 1. The grid row is removed directly instead of
    ''' reloading the list, and then the combo is reloaded.
    ''' </summary>
    Private Sub DelSA(ByVal SAId As String, ByVal trow As DataGridViewRow)
        Try

            Dim cmdString As String = "update t_schlm_anlage set inaktiv = 1 where id=" & CLng(SAId)
            ' Runs on the data source's own connection object. The connection is closed in the
            ' Finally block.
            Dim Cmd As System.Data.Common.DbCommand = m_datasource.Connection.CreateCommand
            Cmd.CommandText = cmdString
            Cmd.ExecuteNonQuery()
            dgAnlagen.Rows.Remove(trow)
            Cmd.Dispose()
            m_alteSAId = cbSchliessanlage.SelectedValue
            LoadCBSchliessanlage("")


            ' The previous combo selection is restored only when it was not the system just
            ' deactivated. Otherwise the combo keeps whatever the reload selected.
            If SAId <> m_alteSAId Then
                cbSchliessanlage.SelectedValue = m_alteSAId
            End If

            ' An empty combo table means no system is left to show. All dependent grids are
            ' unbound, and the tab captions lose their counts.
            If CType(cbSchliessanlage.DataSource, DataTable).Rows.Count = 0 Then
                dgZylinder.DataSource = Nothing
                dgSchluessel.DataSource = Nothing
                dgPersonal.DataSource = Nothing
                TabPageSchluessel.Text = "Schlüssel"
                TabPageZylinder.Text = "Zylinder"
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Schließanlage", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel)

        Finally
            If m_datasource IsNot Nothing Then m_datasource.CloseConnection()
        End Try
    End Sub


End Class
