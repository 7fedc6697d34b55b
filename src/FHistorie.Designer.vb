<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FHistorie
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FHistorie))
        Me.dgZuweisungen = New TORTERIO.TORTERIO_DataGridView()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSA = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbSuche = New System.Windows.Forms.ComboBox()
        Me.lbPers = New System.Windows.Forms.Label()
        Me.cmbPers = New System.Windows.Forms.ComboBox()
        Me.lbSchluessel = New System.Windows.Forms.Label()
        Me.cmbSchluessel = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.cmdReportStart = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdRemoveHervorhebung = New System.Windows.Forms.Button()
        Me.cmdRaeumeHervorheben = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.dgZuweisungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgZuweisungen
        '
        Me.dgZuweisungen.AllowUserToAddRows = False
        Me.dgZuweisungen.AllowUserToDeleteRows = False
        Me.dgZuweisungen.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Cornsilk
        Me.dgZuweisungen.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgZuweisungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgZuweisungen.BackgroundColor = System.Drawing.Color.White
        Me.dgZuweisungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgZuweisungen.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgZuweisungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgZuweisungen.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgZuweisungen.EnableHeadersVisualStyles = False
        Me.dgZuweisungen.Location = New System.Drawing.Point(15, 84)
        Me.dgZuweisungen.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgZuweisungen.MultiSelect = False
        Me.dgZuweisungen.Name = "dgZuweisungen"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgZuweisungen.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgZuweisungen.RowHeadersWidth = 25
        Me.dgZuweisungen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgZuweisungen.ShowEditingIcon = False
        Me.dgZuweisungen.Size = New System.Drawing.Size(1113, 555)
        Me.dgZuweisungen.TabIndex = 7
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmbSA)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label5)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmbSuche)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbPers)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmbPers)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbSchluessel)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmbSchluessel)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label3)
        Me.FlowLayoutPanel1.Controls.Add(Me.DateTimePicker1)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdReportStart)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(15, 13)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1113, 59)
        Me.FlowLayoutPanel1.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Schließanlage"
        '
        'cmbSA
        '
        Me.cmbSA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSA.FormattingEnabled = True
        Me.cmbSA.Location = New System.Drawing.Point(83, 3)
        Me.cmbSA.Name = "cmbSA"
        Me.cmbSA.Size = New System.Drawing.Size(281, 21)
        Me.cmbSA.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(370, 7)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "suche nach"
        '
        'cmbSuche
        '
        Me.cmbSuche.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSuche.FormattingEnabled = True
        Me.cmbSuche.Items.AddRange(New Object() {"Person", "Schlüssel"})
        Me.cmbSuche.Location = New System.Drawing.Point(439, 3)
        Me.cmbSuche.Name = "cmbSuche"
        Me.cmbSuche.Size = New System.Drawing.Size(106, 21)
        Me.cmbSuche.TabIndex = 7
        '
        'lbPers
        '
        Me.lbPers.AutoSize = True
        Me.lbPers.Location = New System.Drawing.Point(551, 7)
        Me.lbPers.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.lbPers.Name = "lbPers"
        Me.lbPers.Size = New System.Drawing.Size(40, 13)
        Me.lbPers.TabIndex = 3
        Me.lbPers.Text = "Person"
        '
        'cmbPers
        '
        Me.cmbPers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPers.FormattingEnabled = True
        Me.cmbPers.Location = New System.Drawing.Point(597, 3)
        Me.cmbPers.Name = "cmbPers"
        Me.cmbPers.Size = New System.Drawing.Size(227, 21)
        Me.cmbPers.TabIndex = 1
        '
        'lbSchluessel
        '
        Me.lbSchluessel.AutoSize = True
        Me.lbSchluessel.Location = New System.Drawing.Point(830, 7)
        Me.lbSchluessel.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.lbSchluessel.Name = "lbSchluessel"
        Me.lbSchluessel.Size = New System.Drawing.Size(52, 13)
        Me.lbSchluessel.TabIndex = 5
        Me.lbSchluessel.Text = "Schlüssel"
        '
        'cmbSchluessel
        '
        Me.cmbSchluessel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSchluessel.FormattingEnabled = True
        Me.cmbSchluessel.Location = New System.Drawing.Point(888, 3)
        Me.cmbSchluessel.Name = "cmbSchluessel"
        Me.cmbSchluessel.Size = New System.Drawing.Size(207, 21)
        Me.cmbSchluessel.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 34)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "zu welchem Zeitpunkt"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd.MM.yyyy HH:mm:ss"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(120, 30)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(145, 20)
        Me.DateTimePicker1.TabIndex = 2
        '
        'cmdReportStart
        '
        Me.cmdReportStart.Location = New System.Drawing.Point(271, 30)
        Me.cmdReportStart.Name = "cmdReportStart"
        Me.cmdReportStart.Size = New System.Drawing.Size(104, 23)
        Me.cmdReportStart.TabIndex = 4
        Me.cmdReportStart.Text = "Bericht starten"
        Me.cmdReportStart.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(466, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(76, 23)
        Me.cmdClose.TabIndex = 9
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdClose)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdRemoveHervorhebung)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdRaeumeHervorheben)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(583, 642)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(545, 31)
        Me.FlowLayoutPanel2.TabIndex = 10
        '
        'cmdRemoveHervorhebung
        '
        Me.cmdRemoveHervorhebung.Location = New System.Drawing.Point(322, 3)
        Me.cmdRemoveHervorhebung.Name = "cmdRemoveHervorhebung"
        Me.cmdRemoveHervorhebung.Size = New System.Drawing.Size(138, 23)
        Me.cmdRemoveHervorhebung.TabIndex = 11
        Me.cmdRemoveHervorhebung.Text = "Hervorhebung löschen"
        Me.cmdRemoveHervorhebung.UseVisualStyleBackColor = True
        '
        'cmdRaeumeHervorheben
        '
        Me.cmdRaeumeHervorheben.Location = New System.Drawing.Point(188, 3)
        Me.cmdRaeumeHervorheben.Name = "cmdRaeumeHervorheben"
        Me.cmdRaeumeHervorheben.Size = New System.Drawing.Size(128, 23)
        Me.cmdRaeumeHervorheben.TabIndex = 10
        Me.cmdRaeumeHervorheben.Text = "Räume hervorheben"
        Me.cmdRaeumeHervorheben.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.Panel1.Location = New System.Drawing.Point(15, 78)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1113, 3)
        Me.Panel1.TabIndex = 11
        '
        'FHistorie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(1143, 677)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.dgZuweisungen)
        Me.Name = "FHistorie"
        Me.Text = "Berichtsfenster"
        CType(Me.dgZuweisungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgZuweisungen As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSA As System.Windows.Forms.ComboBox
    Friend WithEvents lbPers As System.Windows.Forms.Label
    Friend WithEvents cmbPers As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdReportStart As Button
    Friend WithEvents cmdClose As Button
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents cmdRaeumeHervorheben As Button
    Friend WithEvents cmdRemoveHervorhebung As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents cmbSuche As ComboBox
    Friend WithEvents lbSchluessel As Label
    Friend WithEvents cmbSchluessel As ComboBox
    Friend WithEvents Panel1 As Panel
End Class
