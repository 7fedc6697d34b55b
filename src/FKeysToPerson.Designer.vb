<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FKeysToPerson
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
        Dim AlternatingRowsDefaultCellStyle1 As TORTERIO.TORTERIO_AlternatingRowsDefaultCellStyleDG = New TORTERIO.TORTERIO_AlternatingRowsDefaultCellStyleDG()
        Dim DefaultTheme1 As TORTERIO.TORTERIO_Theming.Themes.DefaultTheme = New TORTERIO.TORTERIO_Theming.Themes.DefaultTheme()
        Dim ColumnHeadersDefaultCellStyle1 As TORTERIO.TORTERIO_ColumnHeadersDefaultCellStyleDG = New TORTERIO.TORTERIO_ColumnHeadersDefaultCellStyleDG()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim RowHeadersDefaultCellStyle1 As TORTERIO.TORTERIO_RowHeadersDefaultCellStyleDG = New TORTERIO.TORTERIO_RowHeadersDefaultCellStyleDG()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FKeysToPerson))
        Me.dgZuweisungen = New TORTERIO.TORTERIO_DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.chkBestaetigung = New System.Windows.Forms.CheckBox()
        Me.chkReservierung = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbPers = New System.Windows.Forms.Label()
        Me.DataGridFilterBox1 = New TORTERIO.DataGridFilterBox()
        Me.lbAnzahl = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cbSA = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkAusReservierung = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.dtpErinnerung = New System.Windows.Forms.DateTimePicker()
        Me.NudHour = New System.Windows.Forms.NumericUpDown()
        Me.NudMin = New System.Windows.Forms.NumericUpDown()
        CType(Me.dgZuweisungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        CType(Me.NudHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgZuweisungen
        '
        Me.dgZuweisungen.AllowUserToAddRows = False
        Me.dgZuweisungen.AllowUserToDeleteRows = False
        Me.dgZuweisungen.AllowUserToResizeRows = False
        AlternatingRowsDefaultCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        AlternatingRowsDefaultCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        AlternatingRowsDefaultCellStyle1.SelectionForeColor = System.Drawing.Color.White
        AlternatingRowsDefaultCellStyle1.Theme = DefaultTheme1
        Me.dgZuweisungen.AlternatingRowsDefaultCellStyle = AlternatingRowsDefaultCellStyle1
        Me.dgZuweisungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgZuweisungen.BackgroundColor = System.Drawing.Color.White
        Me.dgZuweisungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgZuweisungen.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgZuweisungen.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        ColumnHeadersDefaultCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        ColumnHeadersDefaultCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        ColumnHeadersDefaultCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ColumnHeadersDefaultCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        ColumnHeadersDefaultCellStyle1.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        ColumnHeadersDefaultCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(242, Byte), Integer))
        ColumnHeadersDefaultCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        ColumnHeadersDefaultCellStyle1.Theme = DefaultTheme1
        ColumnHeadersDefaultCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgZuweisungen.ColumnHeadersDefaultCellStyle = ColumnHeadersDefaultCellStyle1
        Me.dgZuweisungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgZuweisungen.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgZuweisungen.EnableHeadersVisualStyles = False
        Me.dgZuweisungen.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgZuweisungen.GridColor = System.Drawing.Color.White
        Me.dgZuweisungen.Location = New System.Drawing.Point(12, 64)
        Me.dgZuweisungen.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgZuweisungen.MultiSelect = False
        Me.dgZuweisungen.Name = "dgZuweisungen"
        RowHeadersDefaultCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        RowHeadersDefaultCellStyle1.BackColor = System.Drawing.Color.White
        RowHeadersDefaultCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!)
        RowHeadersDefaultCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(32, Byte), Integer))
        RowHeadersDefaultCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        RowHeadersDefaultCellStyle1.SelectionForeColor = System.Drawing.Color.White
        RowHeadersDefaultCellStyle1.Theme = DefaultTheme1
        RowHeadersDefaultCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgZuweisungen.RowHeadersDefaultCellStyle = RowHeadersDefaultCellStyle1
        Me.dgZuweisungen.RowHeadersVisible = False
        Me.dgZuweisungen.RowHeadersWidth = 25
        Me.dgZuweisungen.RowTemplate.Height = 24
        Me.dgZuweisungen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgZuweisungen.ShowEditingIcon = False
        Me.dgZuweisungen.Size = New System.Drawing.Size(1000, 415)
        Me.dgZuweisungen.TabIndex = 6
        Me.dgZuweisungen.Theme = DefaultTheme1
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Location = New System.Drawing.Point(16, 58)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(996, 3)
        Me.Panel2.TabIndex = 25
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdClose)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdSave)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(231, 63)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(761, 34)
        Me.FlowLayoutPanel1.TabIndex = 26
        '
        'cmdClose
        '
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(683, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 25)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(558, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(119, 25)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Ausgeben"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'chkBestaetigung
        '
        Me.chkBestaetigung.AutoSize = True
        Me.chkBestaetigung.Checked = True
        Me.chkBestaetigung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBestaetigung.Location = New System.Drawing.Point(234, 7)
        Me.chkBestaetigung.Margin = New System.Windows.Forms.Padding(3, 7, 3, 3)
        Me.chkBestaetigung.Name = "chkBestaetigung"
        Me.chkBestaetigung.Size = New System.Drawing.Size(195, 17)
        Me.chkBestaetigung.TabIndex = 2
        Me.chkBestaetigung.Text = "Übernahmebestätigung ausdrucken"
        Me.chkBestaetigung.UseVisualStyleBackColor = True
        '
        'chkReservierung
        '
        Me.chkReservierung.AutoSize = True
        Me.chkReservierung.Location = New System.Drawing.Point(3, 7)
        Me.chkReservierung.Margin = New System.Windows.Forms.Padding(3, 7, 3, 3)
        Me.chkReservierung.Name = "chkReservierung"
        Me.chkReservierung.Size = New System.Drawing.Size(89, 17)
        Me.chkReservierung.TabIndex = 3
        Me.chkReservierung.Text = "Reservierung"
        Me.chkReservierung.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Schlüsselausgabe für Person:"
        '
        'lbPers
        '
        Me.lbPers.AutoSize = True
        Me.lbPers.Location = New System.Drawing.Point(162, 39)
        Me.lbPers.Name = "lbPers"
        Me.lbPers.Size = New System.Drawing.Size(36, 13)
        Me.lbPers.TabIndex = 28
        Me.lbPers.Text = "lbPers"
        '
        'DataGridFilterBox1
        '
        Me.DataGridFilterBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox1.Datagrid = Me.dgZuweisungen
        Me.DataGridFilterBox1.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox1.FilterDelay = 300
        Me.DataGridFilterBox1.FilterLabel = Me.lbAnzahl
        Me.DataGridFilterBox1.FilterPrefix = Nothing
        Me.DataGridFilterBox1.FilterPrefixOr = False
        Me.DataGridFilterBox1.Location = New System.Drawing.Point(172, 3)
        Me.DataGridFilterBox1.ManualFilter = Nothing
        Me.DataGridFilterBox1.ManualFilterOr = False
        Me.DataGridFilterBox1.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox1.Name = "DataGridFilterBox1"
        Me.DataGridFilterBox1.SetFiltertext = ""
        Me.DataGridFilterBox1.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox1.TabIndex = 29
        '
        'lbAnzahl
        '
        Me.lbAnzahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAnzahl.AutoSize = True
        Me.lbAnzahl.Location = New System.Drawing.Point(50, 7)
        Me.lbAnzahl.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.lbAnzahl.Name = "lbAnzahl"
        Me.lbAnzahl.Size = New System.Drawing.Size(116, 13)
        Me.lbAnzahl.TabIndex = 30
        Me.lbAnzahl.Text = "keine Daten gefunden!"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.Controls.Add(Me.DataGridFilterBox1)
        Me.FlowLayoutPanel2.Controls.Add(Me.lbAnzahl)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(633, 12)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(372, 28)
        Me.FlowLayoutPanel2.TabIndex = 31
        '
        'cbSA
        '
        Me.cbSA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSA.FormattingEnabled = True
        Me.cbSA.Location = New System.Drawing.Point(16, 15)
        Me.cbSA.Name = "cbSA"
        Me.cbSA.Size = New System.Drawing.Size(301, 21)
        Me.cbSA.TabIndex = 32
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.28629!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 76.71371!))
        Me.TableLayoutPanel1.Controls.Add(Me.chkAusReservierung, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkReservierung, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkBestaetigung, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(16, 482)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(992, 97)
        Me.TableLayoutPanel1.TabIndex = 33
        '
        'chkAusReservierung
        '
        Me.chkAusReservierung.AutoSize = True
        Me.chkAusReservierung.Location = New System.Drawing.Point(3, 67)
        Me.chkAusReservierung.Margin = New System.Windows.Forms.Padding(3, 7, 3, 3)
        Me.chkAusReservierung.Name = "chkAusReservierung"
        Me.chkAusReservierung.Size = New System.Drawing.Size(178, 17)
        Me.chkAusReservierung.TabIndex = 250
        Me.chkAusReservierung.Text = "Reservierte Schlüssel ausgeben"
        Me.chkAusReservierung.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 35)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(148, 13)
        Me.Label8.TabIndex = 241
        Me.Label8.Text = "Erinnerungdatum / Rückgabe"
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.dtpErinnerung)
        Me.FlowLayoutPanel3.Controls.Add(Me.NudHour)
        Me.FlowLayoutPanel3.Controls.Add(Me.NudMin)
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(231, 30)
        Me.FlowLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(325, 25)
        Me.FlowLayoutPanel3.TabIndex = 249
        '
        'dtpErinnerung
        '
        Me.dtpErinnerung.Checked = False
        Me.dtpErinnerung.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpErinnerung.Location = New System.Drawing.Point(3, 3)
        Me.dtpErinnerung.Name = "dtpErinnerung"
        Me.dtpErinnerung.ShowCheckBox = True
        Me.dtpErinnerung.Size = New System.Drawing.Size(111, 20)
        Me.dtpErinnerung.TabIndex = 0
        '
        'NudHour
        '
        Me.NudHour.Enabled = False
        Me.NudHour.Location = New System.Drawing.Point(147, 3)
        Me.NudHour.Margin = New System.Windows.Forms.Padding(30, 3, 3, 3)
        Me.NudHour.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.NudHour.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudHour.Name = "NudHour"
        Me.NudHour.Size = New System.Drawing.Size(57, 20)
        Me.NudHour.TabIndex = 1
        Me.NudHour.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'NudMin
        '
        Me.NudMin.Enabled = False
        Me.NudMin.Increment = New Decimal(New Integer() {15, 0, 0, 0})
        Me.NudMin.Location = New System.Drawing.Point(210, 3)
        Me.NudMin.Maximum = New Decimal(New Integer() {45, 0, 0, 0})
        Me.NudMin.Name = "NudMin"
        Me.NudMin.Size = New System.Drawing.Size(63, 20)
        Me.NudMin.TabIndex = 2
        '
        'FKeysToPerson
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(1020, 588)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.cbSA)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.lbPers)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.dgZuweisungen)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FKeysToPerson"
        Me.Text = "Schlüssel an eine Person ausgeben"
        CType(Me.dgZuweisungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        CType(Me.NudHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgZuweisungen As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents chkBestaetigung As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbPers As System.Windows.Forms.Label
    Friend WithEvents DataGridFilterBox1 As TORTERIO.DataGridFilterBox
    Friend WithEvents lbAnzahl As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cbSA As System.Windows.Forms.ComboBox
    Friend WithEvents chkReservierung As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents dtpErinnerung As System.Windows.Forms.DateTimePicker
    Friend WithEvents NudHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents NudMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkAusReservierung As System.Windows.Forms.CheckBox
End Class
