<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMPersAusdrucken
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMPersAusdrucken))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgPersonal = New TORTERIO.TORTERIO_DataGridView()
        Me.colSAnr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnterscheidung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPNR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIdent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCkKey = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colUkey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAlleUebernehmen = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmdAlle = New System.Windows.Forms.Button()
        Me.cmdKeine = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdVerlust = New System.Windows.Forms.Button()
        Me.cmdDefekt = New System.Windows.Forms.Button()
        Me.cmdRueckgabe = New System.Windows.Forms.Button()
        Me.cmdAusgabe = New System.Windows.Forms.Button()
        Me.chkAlleSA = New System.Windows.Forms.CheckBox()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.390244!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 90.60976!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgPersonal, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 328.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1099, 445)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'dgPersonal
        '
        Me.dgPersonal.AllowUserToAddRows = False
        Me.dgPersonal.AllowUserToDeleteRows = False
        Me.dgPersonal.AllowUserToResizeRows = False
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.Cornsilk
        Me.dgPersonal.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle14
        Me.dgPersonal.BackgroundColor = System.Drawing.Color.White
        Me.dgPersonal.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPersonal.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgPersonal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPersonal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSAnr, Me.colSA, Me.colUnterscheidung, Me.colPNR, Me.colIdent, Me.colKeyNr, Me.colCkKey, Me.colUkey, Me.colAutoID})
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgPersonal, 2)
        Me.dgPersonal.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPersonal.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgPersonal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPersonal.EnableHeadersVisualStyles = False
        Me.dgPersonal.Location = New System.Drawing.Point(0, 43)
        Me.dgPersonal.Margin = New System.Windows.Forms.Padding(0)
        Me.dgPersonal.MultiSelect = False
        Me.dgPersonal.Name = "dgPersonal"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPersonal.RowHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgPersonal.RowHeadersWidth = 25
        Me.dgPersonal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPersonal.ShowEditingIcon = False
        Me.dgPersonal.Size = New System.Drawing.Size(1099, 328)
        Me.dgPersonal.TabIndex = 230
        '
        'colSAnr
        '
        Me.colSAnr.DataPropertyName = "sanr"
        Me.colSAnr.HeaderText = "SA Nr."
        Me.colSAnr.Name = "colSAnr"
        Me.colSAnr.Visible = False
        '
        'colSA
        '
        Me.colSA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colSA.DataPropertyName = "schliessanlagenname"
        Me.colSA.HeaderText = "Schließanlage"
        Me.colSA.Name = "colSA"
        Me.colSA.Visible = False
        '
        'colUnterscheidung
        '
        Me.colUnterscheidung.DataPropertyName = "Unterscheidung"
        Me.colUnterscheidung.HeaderText = ""
        Me.colUnterscheidung.Name = "colUnterscheidung"
        '
        'colPNR
        '
        Me.colPNR.DataPropertyName = "PNR"
        Me.colPNR.HeaderText = "PNR/FirmenID"
        Me.colPNR.Name = "colPNR"
        Me.colPNR.ReadOnly = True
        Me.colPNR.Width = 110
        '
        'colIdent
        '
        Me.colIdent.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colIdent.DataPropertyName = "ident"
        Me.colIdent.HeaderText = "Name"
        Me.colIdent.Name = "colIdent"
        Me.colIdent.ReadOnly = True
        '
        'colKeyNr
        '
        Me.colKeyNr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colKeyNr.DataPropertyName = "schluessel_nr"
        Me.colKeyNr.HeaderText = "Schlüsselnummer"
        Me.colKeyNr.Name = "colKeyNr"
        Me.colKeyNr.ReadOnly = True
        '
        'colCkKey
        '
        Me.colCkKey.HeaderText = ""
        Me.colCkKey.Name = "colCkKey"
        Me.colCkKey.Width = 20
        '
        'colUkey
        '
        Me.colUkey.DataPropertyName = "schluessel_unternr"
        Me.colUkey.HeaderText = "Unterschlüsselnr."
        Me.colUkey.MaxInputLength = 50
        Me.colUkey.Name = "colUkey"
        Me.colUkey.Width = 120
        '
        'colAutoID
        '
        Me.colAutoID.DataPropertyName = "id"
        Me.colAutoID.HeaderText = "autoid"
        Me.colAutoID.Name = "colAutoID"
        Me.colAutoID.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAlleUebernehmen})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(345, 26)
        '
        'tsmiAlleUebernehmen
        '
        Me.tsmiAlleUebernehmen.Name = "tsmiAlleUebernehmen"
        Me.tsmiAlleUebernehmen.Size = New System.Drawing.Size(344, 22)
        Me.tsmiAlleUebernehmen.Text = "Selektiertes Erinnerungsdatum für alle übernehmen"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 2)
        Me.Panel3.Location = New System.Drawing.Point(3, 36)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1093, 3)
        Me.Panel3.TabIndex = 225
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 3)
        Me.Panel1.Location = New System.Drawing.Point(3, 374)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1093, 3)
        Me.Panel1.TabIndex = 229
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel3, 2)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 79.0795!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.9205!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdAlle, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdKeine, 2, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1093, 27)
        Me.TableLayoutPanel3.TabIndex = 232
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 5)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(216, 17)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Bestätigungen ausdrucken"
        '
        'cmdAlle
        '
        Me.cmdAlle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAlle.Location = New System.Drawing.Point(894, 3)
        Me.cmdAlle.Name = "cmdAlle"
        Me.cmdAlle.Size = New System.Drawing.Size(88, 20)
        Me.cmdAlle.TabIndex = 12
        Me.cmdAlle.Text = "Alle wählen"
        Me.cmdAlle.UseVisualStyleBackColor = True
        '
        'cmdKeine
        '
        Me.cmdKeine.Location = New System.Drawing.Point(988, 3)
        Me.cmdKeine.Name = "cmdKeine"
        Me.cmdKeine.Size = New System.Drawing.Size(86, 20)
        Me.cmdKeine.TabIndex = 13
        Me.cmdKeine.Text = "Keine wählen"
        Me.cmdKeine.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdExit)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdSave)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdVerlust)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdDefekt)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdRueckgabe)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdAusgabe)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkAlleSA)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(106, 384)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(990, 64)
        Me.FlowLayoutPanel1.TabIndex = 233
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.Location = New System.Drawing.Point(912, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 227
        Me.cmdExit.Text = "Schließen"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(831, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 232
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdVerlust
        '
        Me.cmdVerlust.Location = New System.Drawing.Point(750, 3)
        Me.cmdVerlust.Name = "cmdVerlust"
        Me.cmdVerlust.Size = New System.Drawing.Size(75, 23)
        Me.cmdVerlust.TabIndex = 231
        Me.cmdVerlust.Text = "Verlust"
        Me.cmdVerlust.UseVisualStyleBackColor = True
        '
        'cmdDefekt
        '
        Me.cmdDefekt.Location = New System.Drawing.Point(669, 3)
        Me.cmdDefekt.Name = "cmdDefekt"
        Me.cmdDefekt.Size = New System.Drawing.Size(75, 23)
        Me.cmdDefekt.TabIndex = 230
        Me.cmdDefekt.Text = "Defekt"
        Me.cmdDefekt.UseVisualStyleBackColor = True
        '
        'cmdRueckgabe
        '
        Me.cmdRueckgabe.Location = New System.Drawing.Point(588, 3)
        Me.cmdRueckgabe.Name = "cmdRueckgabe"
        Me.cmdRueckgabe.Size = New System.Drawing.Size(75, 23)
        Me.cmdRueckgabe.TabIndex = 229
        Me.cmdRueckgabe.Text = "Rückgabe"
        Me.cmdRueckgabe.UseVisualStyleBackColor = True
        '
        'cmdAusgabe
        '
        Me.cmdAusgabe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAusgabe.Location = New System.Drawing.Point(507, 3)
        Me.cmdAusgabe.Name = "cmdAusgabe"
        Me.cmdAusgabe.Size = New System.Drawing.Size(75, 23)
        Me.cmdAusgabe.TabIndex = 228
        Me.cmdAusgabe.Text = "Ausgabe"
        Me.cmdAusgabe.UseVisualStyleBackColor = True
        '
        'chkAlleSA
        '
        Me.chkAlleSA.AutoSize = True
        Me.chkAlleSA.Location = New System.Drawing.Point(337, 5)
        Me.chkAlleSA.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.chkAlleSA.Name = "chkAlleSA"
        Me.chkAlleSA.Size = New System.Drawing.Size(164, 17)
        Me.chkAlleSA.TabIndex = 233
        Me.chkAlleSA.Text = "alle Schließanlagen anzeigen"
        Me.chkAlleSA.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "sanr"
        Me.DataGridViewTextBoxColumn1.HeaderText = "SA Nr."
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "schliessanlagenname"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Schließanlage"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Unterscheidung"
        Me.DataGridViewTextBoxColumn3.HeaderText = ""
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "PNR"
        Me.DataGridViewTextBoxColumn4.HeaderText = "PNR/FirmenID"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 110
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "ident"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "schluessel_nr"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Schlüsselnummer"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 20
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "schluessel_unternr"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Unterschlüsselnr."
        Me.DataGridViewTextBoxColumn7.MaxInputLength = 50
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 120
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "id"
        Me.DataGridViewTextBoxColumn8.HeaderText = "autoid"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Visible = False
        '
        'SMPersAusdrucken
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1099, 445)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SMPersAusdrucken"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SMPersAusdrucken"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label10 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents cmdExit As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents dgPersonal As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents cmdAusgabe As Button
    Friend WithEvents cmdRueckgabe As Button
    Friend WithEvents cmdDefekt As Button
    Friend WithEvents cmdVerlust As Button
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents cmdAlle As Button
    Friend WithEvents cmdKeine As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents chkAlleSA As CheckBox
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents tsmiAlleUebernehmen As ToolStripMenuItem
    Friend WithEvents colSAnr As DataGridViewTextBoxColumn
    Friend WithEvents colSA As DataGridViewTextBoxColumn
    Friend WithEvents colUnterscheidung As DataGridViewTextBoxColumn
    Friend WithEvents colPNR As DataGridViewTextBoxColumn
    Friend WithEvents colIdent As DataGridViewTextBoxColumn
    Friend WithEvents colKeyNr As DataGridViewTextBoxColumn
    Friend WithEvents colCkKey As DataGridViewCheckBoxColumn
    Friend WithEvents colUkey As DataGridViewTextBoxColumn
    Friend WithEvents colAutoID As DataGridViewTextBoxColumn
End Class
