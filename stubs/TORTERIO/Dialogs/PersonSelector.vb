' Stand-in for the host's person picker TORTERIO.BLL.Persons.PersonSelector: lists the persons of t_fms_person with a
' tick column (the given "p1;p2;" ticked), a name filter and at most the given number of picks; returns the
' ticked persons as PNRs "p1;p2;" and Names "name1; name2".
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL.Persons

    Public Class PersonSelector
        Inherits Form

        Public Enum FormContent
            Persons
            Departments
        End Enum
        Public Enum FormInitialState
            Expanded
            Collapsed
        End Enum
        Public Enum ExternalActions
            None
            [Exit]
        End Enum

        Public Property PNRs As String = ""
        Public Property Names As String = ""
        Public ReadOnly Persons As DataTable
        Public ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
        Public ReadOnly tbFilter As New TextBox With {.Dock = DockStyle.Top}
        Public ReadOnly cmdOK As New Button With {.Text = "OK"}
        Public ReadOnly cmdAbbrechen As New Button With {.Text = "Abbrechen", .DialogResult = DialogResult.Cancel}
        Private ReadOnly m_Max As Integer

        Public Sub New(ByVal pnrs As Object, ByVal maxCount As Integer, ByVal ds As TORTERIODataSource, Optional ByVal content As FormContent = FormContent.Persons,
                       Optional ByVal initialState As FormInitialState = FormInitialState.Expanded, Optional ByVal actions As ExternalActions = ExternalActions.None, Optional ByVal extra As Object = Nothing)
            m_Max = maxCount
            Text = "Personenauswahl"
            Size = New Size(550, 500)
            Persons = ds.RunQuery("select pnr, rtrim(ident) as ident, dstnrzk from t_fms_person order by ident")
            Persons.Columns.Add("auswahl", GetType(Boolean))
            Dim chosen = Split(Convert.ToString(pnrs), ";")
            For Each r As DataRow In Persons.Rows
                r("auswahl") = chosen.Contains(Convert.ToString(r("pnr")).Trim)
            Next
            Grid.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "colAuswahl", .HeaderText = "", .DataPropertyName = "auswahl", .Width = 30})
            Dim cols As New dtSpalten
            cols.AddNeueSpalte("colPNR", "PNR", "pnr", 80, DataGridViewAutoSizeColumnMode.None)
            cols.AddNeueSpalte("colName", "Name", "ident", 200, DataGridViewAutoSizeColumnMode.Fill)
            cols.AddNeueSpalte("colDienststelle", "Dienststelle", "dstnrzk", 100, DataGridViewAutoSizeColumnMode.None)
            Grid.Columns.AddRange(cols.ToArray)
            Grid.DataSource = Persons
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 35}
            buttons.Controls.AddRange({cmdAbbrechen, cmdOK})
            Controls.AddRange({Grid, buttons, tbFilter, New Label With {.Text = "Name:", .Dock = DockStyle.Top}})
            CancelButton = cmdAbbrechen
            AddHandler tbFilter.TextChanged, Sub() Persons.DefaultView.RowFilter = "ident like '*" & System.Text.RegularExpressions.Regex.Replace(tbFilter.Text.Replace("'", "''"), "[\[\]\*%]", "[$0]") & "*'"
            AddHandler cmdOK.Click, AddressOf cmdOK_Click
        End Sub

        Public Function ShowSelector(ByVal owner As IWin32Window) As DialogResult
            Return ShowDialog(owner)
        End Function

        Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs)
            Grid.EndEdit()
            Dim picked = Persons.Rows.Cast(Of DataRow).Where(Function(r) r("auswahl") = True).ToList
            If picked.Count > m_Max Then
                MsgBox("Es können höchstens " & m_Max & " Personen ausgewählt werden.", MsgBoxStyle.Information)
                Return
            End If
            PNRs = String.Concat(picked.Select(Function(r) Convert.ToString(r("pnr")).Trim & ";"))
            Names = Join(picked.Select(Function(r) Convert.ToString(r("ident"))).ToArray, "; ")
            DialogResult = DialogResult.OK
        End Sub
    End Class

End Namespace
