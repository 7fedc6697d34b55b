Imports TORTERIO
Imports TORTERIO.BLL

''' <summary>
''' A dialog for renaming a cylinder number or key number inside one locking system. It renames the
''' number in the master table and in the related assignment and history tables together.
''' </summary>
Public Class FZylSchlNrAendern

    ''' <summary>
    ''' The data source shared by every query, update and transaction in this form. The same object
    ''' is passed to DBLayer and to the selection dialogs.
    ''' </summary>
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource
    ''' <summary>
    ''' The locking-system id the caller wants preselected. It is only read once, in LoadcomboSA.
    ''' </summary>
    Private m_SAID As Integer
    Private m_SecPolicy As DRARALIOSecurityPolicy

#Region " Konstruktor"
    Public Sub New(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource, ByVal SAID As Integer)

        ' Dieser Aufruf ist erforderlich.
        Me.InitializeComponent()
        '
        m_ds = ds
        m_SAID = SAID
        ' The policy is fetched with the key "Schluessel" and handed to GetComboSA together with
        ' that same key.
        m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Schluessel")
        LoadcomboSA()

    End Sub
#End Region
#Region " Allgemeine Prozeduren"
    ''' <summary>
    ''' Fills the locking-system combo and selects the id given to the constructor. Any error is
    ''' reported to the user rather than thrown, so the form still opens.
    ''' </summary>
    Private Sub LoadcomboSA()
        Try
            ' cmbSA is bound with Handles, so assigning the returned combo here moves the
            ' SelectedIndexChanged wiring onto that returned object.
            Me.cmbSA = DBLayer.GetComboSA(m_ds, Me.cmbSA, "", Me.m_SecPolicy, "Schluessel", "", False)
            ' A change of selection here reloads the cylinder and key lists through
            ' cmbSA_SelectedIndexChanged.
            Me.cmbSA.SelectedValue = m_SAID

        Catch ex As Exception
            LogHandler.ShowError(GetType(FZylSchlNrAendern), "Fehler beim Laden der Schließanlagen " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the "from" cylinder list to the cylinders of the locking system currently selected
    ''' in cmbSA.
    ''' </summary>
    Private Sub LoadComboZylinder()
        Try
            Dim dt As DataTable = DBLayer.GetZylinderZurSA(m_ds, Me.cmbSA.SelectedValue)
            cmbZylinderVon.DisplayMember = "zylinder_nr"
            cmbZylinderVon.ValueMember = "zylinder_nr"
            ' Display and value members are set before DataSource, so the binding uses zylinder_nr
            ' from the start. The selected value is therefore the number text that the rename
            ' later puts in its WHERE clauses.
            cmbZylinderVon.DataSource = dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(FZylSchlNrAendern), "Fehler beim Laden der Zylinder " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like LoadComboZylinder, but for the "from" key list, bound on schluessel_nr.
    ''' </summary>
    Private Sub LoadComboSchluessel()
        Try
            Dim dt As DataTable = DBLayer.GetSchluesselZurSA(m_ds, Me.cmbSA.SelectedValue)
            cmbSchluesselnrVon.DisplayMember = "schluessel_nr"
            cmbSchluesselnrVon.ValueMember = "schluessel_nr"
            cmbSchluesselnrVon.DataSource = dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(FZylSchlNrAendern), "Fehler beim Laden der Schlüssel " & vbNewLine & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens a grid picker over the same cylinder table as cmbZylinderVon and copies the picked
    ''' number into that combo.
    ''' </summary>
    Private Sub cmdAuswahlZylinder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAuswahlZylinder.Click
        Try
            Dim Spalten As New dtSpalten
            Spalten.AddNeueSpalte("colzylindernr", "Zylindernr.", "zylinder_nr", 80, DataGridViewAutoSizeColumnMode.Fill)
            Spalten.AddNeueSpalte("colzylindername", "Zylindername", "zyl_name", 80, DataGridViewAutoSizeColumnMode.Fill)
            Dim dt As DataTable = DBLayer.GetZylinderZurSA(m_ds, Me.cmbSA.SelectedValue)
            Dim FAuswahl As New FAuswahl(m_ds, "Auswahl Zylinder", My.Resources.PlugInIcon, "Zylinderauswahl", dt, Spalten, "zylinder_nr")
            FAuswahl.StartPosition = FormStartPosition.CenterParent
            ' String return is chosen because zylinder_nr is used as a string value in
            ' cmbZylinderVon.
            FAuswahl.RueckgabeNumericOrString = EnumRueckgabeNumericOrString.String
            FAuswahl.ShowDialog()
            cmbZylinderVon.SelectedValue = FAuswahl.AuswahlString
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' after its result has been read.
            FAuswahl.Dispose()

        Catch ex As Exception
            LogHandler.ShowError(GetType(FZylSchlNrAendern), "Fehler bei der Auswahl " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like cmdAuswahlZylinder_Click, but for keys, with schluessel_nr as the returned value.
    ''' </summary>
    Private Sub cmdAuswahlSchluessel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAuswahlSchluessel.Click
        Try
            Dim Spalten As New dtSpalten
            Spalten.AddNeueSpalte("colschluesselnr", "Schlüsselnr.", "schluessel_nr", 80, DataGridViewAutoSizeColumnMode.Fill)
            Spalten.AddNeueSpalte("colSchluesselname", "Schlüsselname", "schl_name", 80, DataGridViewAutoSizeColumnMode.Fill)
            Dim dt As DataTable = DBLayer.GetSchluesselZurSA(m_ds, Me.cmbSA.SelectedValue)
            Dim FAuswahl As New FAuswahl(m_ds, "Auswahl Schlüssel", My.Resources.PlugInIcon, "Schlüsselauswahl", dt, Spalten, "schluessel_nr")
            FAuswahl.StartPosition = FormStartPosition.CenterParent
            FAuswahl.RueckgabeNumericOrString = EnumRueckgabeNumericOrString.String
            FAuswahl.ShowDialog()
            cmbSchluesselnrVon.SelectedValue = FAuswahl.AuswahlString
            FAuswahl.Dispose()

        Catch ex As Exception
            LogHandler.ShowError(GetType(FZylSchlNrAendern), "Fehler bei der Auswahl " & ex.Message, ex)
        End Try
    End Sub

#End Region
#Region " Eingabesteuerelemente"
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Renames the selected cylinder number to the typed one within the current locking system. It
    ''' first checks for a duplicate, then updates four tables.
    ''' </summary>
    Private Sub cmdZylAendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZylAendern.Click
        Try
            ' The user confirms before the empty check, so answering Yes with an empty target box
            ' does nothing and shows no message.
            If MsgBox("Wollen Sie die Zylindernummer von """ & Me.cmbZylinderVon.SelectedValue & """ auf """ & Me.tbZylinderAuf.Text & """ ändern?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Me.tbZylinderAuf.Text <> String.Empty Then
                    ' Single quotes are doubled so a number such as O'7 stays inside the SQL
                    ' literal as 'O''7'.
                    Dim ZylNeu As String = Replace(Me.tbZylinderAuf.Text, "'", "''")
                    Dim ZylAlt As String = Replace(Convert.ToString(cmbZylinderVon.SelectedValue), "'", "''")
                    ' Duplicate check. For plant 5 and a new number Z-11, this looks for a row
                    ' with anlagen_id=5 and zylinder_nr='Z-11'. Any hit means the rename is
                    ' refused.
                    Dim DSQuery As String = "select * from t_schlm_zylinder where anlagen_id=" & Me.cmbSA.SelectedValue & " and zylinder_nr='" & ZylNeu & "'"
                    Dim m_dt As DataTable = m_ds.RunQuery(DSQuery)
                    If m_dt.Rows.Count = 0 Then
                        ' Only rows of the selected plant are touched, so the same number in
                        ' another locking system keeps its value.
                        Dim SQLString As String = "update t_schlm_zylinder set zylinder_nr='" & ZylNeu & "' where zylinder_nr='" & ZylAlt & "' and anlagen_id=" & cmbSA.SelectedValue
                        ' One transaction: an error in a later update undoes the earlier ones.
                        m_ds.BeginTransaction()
                        m_ds.ExcecuteNonQuery(SQLString)
                        'In allen anderen Tabellen auch updaten, da nur so Referenzielle Integrität gewährleistet ist
                        SQLString = "update T_SCHLM_ZUWEISUNG_ZYLINDER set zylinder_nr='" & ZylNeu & "' where zylinder_nr='" & ZylAlt & "' and anlagen_id=" & cmbSA.SelectedValue
                        m_ds.ExcecuteNonQuery(SQLString)
                        SQLString = "update T_SCHLM_ZUWEISUNG_TUER_SONST set zylinder_nr='" & ZylNeu & "' where zylinder_nr='" & ZylAlt & "' and  anlagen_id=" & cmbSA.SelectedValue
                        m_ds.ExcecuteNonQuery(SQLString)
                        ' The history table names its columns zylindernr and anlagenid, without
                        ' underscores, unlike the other tables.
                        SQLString = "update T_SCHLM_HISTORIE_ERWEITERT set zylindernr='" & ZylNeu & "' where zylindernr='" & ZylAlt & "' and  anlagenid=" & cmbSA.SelectedValue
                        m_ds.ExcecuteNonQuery(SQLString)
                        m_ds.CommitTransaction()
                        MsgBox("Zylindernummer wurde geändert", MsgBoxStyle.Information)
                    Else
                        MsgBox("Neue Zylindernummer ist in dieser Anlage bereits vorhanden." & vbNewLine & "Bitte geben Sie eine andere Zylindernummer ein", MsgBoxStyle.Exclamation)
                    End If

                End If
            End If
        Catch ex As Exception
            ' Undoes whatever updates of this click already ran, then reports the error.
            m_ds.RollbackTransaction()
            LogHandler.ShowError(GetType(FZylSchlNrAendern), "Fehler beim Ändern der Zylindernummer " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The key counterpart of cmdZylAendern_Click. Here the related tables are the cylinder
    ''' assignments, the personnel assignments and the history.
    ''' </summary>
    Private Sub cmdSchluesselAendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchluesselAendern.Click
        Try
            If MsgBox("Wollen Sie die Schlüsselnummer von """ & Me.cmbSchluesselnrVon.SelectedValue & """ auf """ & Me.tbSchluesselnrAuf.Text & """ ändern?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Me.tbSchluesselnrAuf.Text <> String.Empty Then
                    Dim SchlNeu As String = Replace(Me.tbSchluesselnrAuf.Text, "'", "''")
                    Dim SchlAlt As String = Replace(Convert.ToString(Me.cmbSchluesselnrVon.SelectedValue), "'", "''")
                    ' For plant 5 and a new key number K-3, any row with anlagen_id=5 and
                    ' schluessel_nr='K-3' stops the rename before the transaction starts.
                    Dim DSQuery As String = "select * from t_schlm_schluessel where anlagen_id=" & Me.cmbSA.SelectedValue & " and schluessel_nr='" & SchlNeu & "'"
                    Dim m_dt As DataTable = m_ds.RunQuery(DSQuery)
                    If m_dt.Rows.Count = 0 Then
                        Dim SQLString As String = "update t_schlm_schluessel set schluessel_nr='" & SchlNeu & "' where schluessel_nr='" & SchlAlt & "' and  anlagen_id=" & cmbSA.SelectedValue
                        m_ds.BeginTransaction()
                        m_ds.ExcecuteNonQuery(SQLString)
                        'In allen anderen Tabellen auch updaten, da nur so Referenzielle Integrität gewährleistet ist
                        SQLString = "update T_SCHLM_ZUWEISUNG_ZYLINDER set schluessel_nr='" & SchlNeu & "' where schluessel_nr='" & SchlAlt & "' and  anlagen_id=" & cmbSA.SelectedValue
                        m_ds.ExcecuteNonQuery(SQLString)
                        ' Personnel assignments carry the key number, so they are renamed with it
                        ' inside the same transaction.
                        SQLString = "update T_SCHLM_ZUWEISUNG_PERSONAL set schluessel_nr='" & SchlNeu & "' where schluessel_nr='" & SchlAlt & "' and  anlagen_id=" & cmbSA.SelectedValue
                        m_ds.ExcecuteNonQuery(SQLString)
                        SQLString = "update T_SCHLM_HISTORIE_ERWEITERT set schluesselnr='" & SchlNeu & "' where schluesselnr='" & SchlAlt & "' and  anlagenid=" & cmbSA.SelectedValue
                        m_ds.ExcecuteNonQuery(SQLString)
                        m_ds.CommitTransaction()
                        ' The success message reminds the user that issue slips for keys already
                        ' handed out must be produced again.
                        MsgBox("Schlüsselnummer wurde geändert" & vbNewLine & "Bitte beachten Sie, das die Ausgabescheine(für bereits ausgegebene) nochmals ausgeführt werden müssen", MsgBoxStyle.Information)
                    Else
                        MsgBox("Neue Schlüsselnummer ist in dieser Anlage bereits vorhanden." & vbNewLine & "Bitte geben Sie eine andere Schlüsselnummer ein", MsgBoxStyle.Exclamation)
                    End If

                End If
            End If
        Catch ex As Exception
            ' Same rollback and report path as the cylinder rename.
            m_ds.RollbackTransaction()
            LogHandler.ShowError(GetType(FZylSchlNrAendern), "Fehler beim Ändern der Zylindernummer " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps both "from" lists in step with the chosen locking system, because the duplicate checks
    ''' and updates all filter on cmbSA.SelectedValue.
    ''' </summary>
    Private Sub cmbSA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSA.SelectedIndexChanged
        LoadComboZylinder()
        LoadComboSchluessel()
    End Sub
#End Region

End Class
