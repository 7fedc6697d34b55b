Partial Class SMImpExp
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMImpExp))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.llexport = New System.Windows.Forms.LinkLabel()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.llbKabaImport = New System.Windows.Forms.LinkLabel()
        Me.cmdKabaImport = New System.Windows.Forms.Button()
        Me.llbEvvaImport = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdEVVAImport = New System.Windows.Forms.Button()
        Me.tbKabaImport = New System.Windows.Forms.TextBox()
        Me.tbEVVAImport = New System.Windows.Forms.TextBox()
        Me.tbExport = New System.Windows.Forms.TextBox()
        Me.tbImport = New System.Windows.Forms.TextBox()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.lbExcelsheet = New System.Windows.Forms.Label()
        Me.lbExcelImport = New System.Windows.Forms.Label()
        Me.cbExcelImport = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lbSchachmayer = New System.Windows.Forms.LinkLabel()
        Me.tbSchachmayer = New System.Windows.Forms.TextBox()
        Me.cmdSchachmayer = New System.Windows.Forms.Button()
        Me.lbFreierImport = New System.Windows.Forms.LinkLabel()
        Me.tbFreierImport = New System.Windows.Forms.TextBox()
        Me.cmdFreierImport = New System.Windows.Forms.Button()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.chkDoppelteZylinder = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblEVVASonder = New System.Windows.Forms.LinkLabel()
        Me.tbEvvSonder = New System.Windows.Forms.TextBox()
        Me.cmdEVVASonder = New System.Windows.Forms.Button()
        Me.chkDeleteDaten = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.08805!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 95.91195!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 139.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 156.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LinkLabel1, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.LinkLabel2, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.llexport, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdExport, 5, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdClose, 4, 18)
        Me.TableLayoutPanel1.Controls.Add(Me.llbKabaImport, 2, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdKabaImport, 5, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.llbEvvaImport, 2, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdEVVAImport, 5, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.tbKabaImport, 3, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.tbEVVAImport, 3, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.tbExport, 3, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.tbImport, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdImport, 5, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lbExcelsheet, 2, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.lbExcelImport, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cbExcelImport, 4, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.lbSchachmayer, 2, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.tbSchachmayer, 3, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSchachmayer, 5, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.lbFreierImport, 2, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFreierImport, 3, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdFreierImport, 5, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.CheckedListBox1, 4, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDoppelteZylinder, 2, 17)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 4, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDeleteDaten, 2, 18)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 19
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 78.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(636, 585)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 5)
        Me.Panel3.Location = New System.Drawing.Point(8, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(601, 3)
        Me.Panel3.TabIndex = 14
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.LinkLabel1, 2)
        Me.LinkLabel1.Location = New System.Drawing.Point(18, 43)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(3)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(371, 14)
        Me.LinkLabel1.TabIndex = 15
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Import / Neuimport  (die Daten der aktuellen Anlage werden zuerst gelöscht)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label2, 2)
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 172)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 16)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Schließanlagen Export"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 5)
        Me.Panel1.Location = New System.Drawing.Point(8, 160)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(601, 3)
        Me.Panel1.TabIndex = 17
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 5)
        Me.Panel2.Location = New System.Drawing.Point(8, 200)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(601, 3)
        Me.Panel2.TabIndex = 18
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(18, 75)
        Me.LinkLabel2.Margin = New System.Windows.Forms.Padding(3)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(235, 14)
        Me.LinkLabel2.TabIndex = 20
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Imoprt / Update  (die Daten werden aktuallisiert)"
        '
        'llexport
        '
        Me.llexport.AutoSize = True
        Me.llexport.Location = New System.Drawing.Point(18, 210)
        Me.llexport.Margin = New System.Windows.Forms.Padding(3)
        Me.llexport.Name = "llexport"
        Me.llexport.Size = New System.Drawing.Size(174, 14)
        Me.llexport.TabIndex = 21
        Me.llexport.TabStop = True
        Me.llexport.Text = "Aktuelle Schließanlage Exportieren"
        '
        'cmdExport
        '
        Me.cmdExport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExport.Location = New System.Drawing.Point(563, 210)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(30, 23)
        Me.cmdExport.TabIndex = 29
        Me.cmdExport.Text = "..."
        Me.cmdExport.UseVisualStyleBackColor = True
        Me.cmdExport.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmdClose, 2)
        Me.cmdClose.Location = New System.Drawing.Point(534, 554)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 19
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'llbKabaImport
        '
        Me.llbKabaImport.AutoSize = True
        Me.llbKabaImport.Location = New System.Drawing.Point(18, 338)
        Me.llbKabaImport.Margin = New System.Windows.Forms.Padding(3)
        Me.llbKabaImport.Name = "llbKabaImport"
        Me.llbKabaImport.Size = New System.Drawing.Size(68, 14)
        Me.llbKabaImport.TabIndex = 30
        Me.llbKabaImport.TabStop = True
        Me.llbKabaImport.Text = "KABA Import"
        '
        'cmdKabaImport
        '
        Me.cmdKabaImport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKabaImport.Location = New System.Drawing.Point(563, 338)
        Me.cmdKabaImport.Name = "cmdKabaImport"
        Me.cmdKabaImport.Size = New System.Drawing.Size(30, 23)
        Me.cmdKabaImport.TabIndex = 32
        Me.cmdKabaImport.Text = "..."
        Me.cmdKabaImport.UseVisualStyleBackColor = True
        '
        'llbEvvaImport
        '
        Me.llbEvvaImport.AutoSize = True
        Me.llbEvvaImport.Location = New System.Drawing.Point(18, 370)
        Me.llbEvvaImport.Margin = New System.Windows.Forms.Padding(3)
        Me.llbEvvaImport.Name = "llbEvvaImport"
        Me.llbEvvaImport.Size = New System.Drawing.Size(67, 14)
        Me.llbEvvaImport.TabIndex = 33
        Me.llbEvvaImport.TabStop = True
        Me.llbEvvaImport.Text = "EVVA Import"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 3)
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Schließanlagen Import"
        '
        'cmdEVVAImport
        '
        Me.cmdEVVAImport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEVVAImport.Location = New System.Drawing.Point(563, 370)
        Me.cmdEVVAImport.Name = "cmdEVVAImport"
        Me.cmdEVVAImport.Size = New System.Drawing.Size(30, 23)
        Me.cmdEVVAImport.TabIndex = 35
        Me.cmdEVVAImport.Text = "..."
        Me.cmdEVVAImport.UseVisualStyleBackColor = True
        '
        'tbKabaImport
        '
        Me.tbKabaImport.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbKabaImport, 2)
        Me.tbKabaImport.Location = New System.Drawing.Point(268, 338)
        Me.tbKabaImport.Name = "tbKabaImport"
        Me.tbKabaImport.ReadOnly = True
        Me.tbKabaImport.Size = New System.Drawing.Size(289, 20)
        Me.tbKabaImport.TabIndex = 31
        '
        'tbEVVAImport
        '
        Me.tbEVVAImport.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbEVVAImport, 2)
        Me.tbEVVAImport.Location = New System.Drawing.Point(268, 370)
        Me.tbEVVAImport.Name = "tbEVVAImport"
        Me.tbEVVAImport.ReadOnly = True
        Me.tbEVVAImport.Size = New System.Drawing.Size(289, 20)
        Me.tbEVVAImport.TabIndex = 34
        '
        'tbExport
        '
        Me.tbExport.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbExport, 2)
        Me.tbExport.Location = New System.Drawing.Point(268, 210)
        Me.tbExport.Name = "tbExport"
        Me.tbExport.ReadOnly = True
        Me.tbExport.Size = New System.Drawing.Size(289, 20)
        Me.tbExport.TabIndex = 28
        Me.tbExport.Visible = False
        '
        'tbImport
        '
        Me.tbImport.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbImport, 2)
        Me.tbImport.Location = New System.Drawing.Point(268, 75)
        Me.tbImport.Name = "tbImport"
        Me.tbImport.ReadOnly = True
        Me.tbImport.Size = New System.Drawing.Size(289, 20)
        Me.tbImport.TabIndex = 27
        '
        'cmdImport
        '
        Me.cmdImport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImport.Location = New System.Drawing.Point(563, 75)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(30, 20)
        Me.cmdImport.TabIndex = 26
        Me.cmdImport.Text = "..."
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'lbExcelsheet
        '
        Me.lbExcelsheet.AutoSize = True
        Me.lbExcelsheet.Location = New System.Drawing.Point(18, 468)
        Me.lbExcelsheet.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.lbExcelsheet.Name = "lbExcelsheet"
        Me.lbExcelsheet.Size = New System.Drawing.Size(215, 14)
        Me.lbExcelsheet.TabIndex = 36
        Me.lbExcelsheet.Text = "Welches Arbeitsblatt wollen Sie importieren"
        Me.lbExcelsheet.Visible = False
        '
        'lbExcelImport
        '
        Me.lbExcelImport.AutoSize = True
        Me.lbExcelImport.Location = New System.Drawing.Point(18, 108)
        Me.lbExcelImport.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.lbExcelImport.Name = "lbExcelImport"
        Me.lbExcelImport.Size = New System.Drawing.Size(215, 14)
        Me.lbExcelImport.TabIndex = 38
        Me.lbExcelImport.Text = "Welches Arbeitsblatt wollen Sie importieren"
        Me.lbExcelImport.Visible = False
        '
        'cbExcelImport
        '
        Me.cbExcelImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbExcelImport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExcelImport.FormattingEnabled = True
        Me.cbExcelImport.Location = New System.Drawing.Point(498, 106)
        Me.cbExcelImport.Name = "cbExcelImport"
        Me.cbExcelImport.Size = New System.Drawing.Size(59, 22)
        Me.cbExcelImport.TabIndex = 39
        Me.cbExcelImport.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label3, 2)
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 300)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 16)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Firmenimports"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel4, 5)
        Me.Panel4.Location = New System.Drawing.Point(8, 328)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(601, 3)
        Me.Panel4.TabIndex = 18
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel5, 5)
        Me.Panel5.Location = New System.Drawing.Point(8, 288)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(601, 3)
        Me.Panel5.TabIndex = 18
        '
        'lbSchachmayer
        '
        Me.lbSchachmayer.AutoSize = True
        Me.lbSchachmayer.Location = New System.Drawing.Point(18, 402)
        Me.lbSchachmayer.Margin = New System.Windows.Forms.Padding(3)
        Me.lbSchachmayer.Name = "lbSchachmayer"
        Me.lbSchachmayer.Size = New System.Drawing.Size(74, 14)
        Me.lbSchachmayer.TabIndex = 40
        Me.lbSchachmayer.TabStop = True
        Me.lbSchachmayer.Text = "Schachmayer"
        '
        'tbSchachmayer
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbSchachmayer, 2)
        Me.tbSchachmayer.Location = New System.Drawing.Point(268, 402)
        Me.tbSchachmayer.Name = "tbSchachmayer"
        Me.tbSchachmayer.Size = New System.Drawing.Size(289, 20)
        Me.tbSchachmayer.TabIndex = 41
        '
        'cmdSchachmayer
        '
        Me.cmdSchachmayer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSchachmayer.Location = New System.Drawing.Point(563, 402)
        Me.cmdSchachmayer.Name = "cmdSchachmayer"
        Me.cmdSchachmayer.Size = New System.Drawing.Size(30, 23)
        Me.cmdSchachmayer.TabIndex = 42
        Me.cmdSchachmayer.Text = "..."
        Me.cmdSchachmayer.UseVisualStyleBackColor = True
        '
        'lbFreierImport
        '
        Me.lbFreierImport.AutoSize = True
        Me.lbFreierImport.Location = New System.Drawing.Point(18, 434)
        Me.lbFreierImport.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbFreierImport.Name = "lbFreierImport"
        Me.lbFreierImport.Size = New System.Drawing.Size(67, 14)
        Me.lbFreierImport.TabIndex = 47
        Me.lbFreierImport.TabStop = True
        Me.lbFreierImport.Text = "Freier Import"
        '
        'tbFreierImport
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFreierImport, 2)
        Me.tbFreierImport.Location = New System.Drawing.Point(268, 434)
        Me.tbFreierImport.Name = "tbFreierImport"
        Me.tbFreierImport.Size = New System.Drawing.Size(289, 20)
        Me.tbFreierImport.TabIndex = 48
        '
        'cmdFreierImport
        '
        Me.cmdFreierImport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFreierImport.Location = New System.Drawing.Point(563, 434)
        Me.cmdFreierImport.Name = "cmdFreierImport"
        Me.cmdFreierImport.Size = New System.Drawing.Size(30, 23)
        Me.cmdFreierImport.TabIndex = 49
        Me.cmdFreierImport.Text = "..."
        Me.cmdFreierImport.UseVisualStyleBackColor = True
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(407, 466)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(120, 49)
        Me.CheckedListBox1.TabIndex = 50
        '
        'chkDoppelteZylinder
        '
        Me.chkDoppelteZylinder.AutoSize = True
        Me.chkDoppelteZylinder.Checked = True
        Me.chkDoppelteZylinder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDoppelteZylinder.Location = New System.Drawing.Point(18, 529)
        Me.chkDoppelteZylinder.Name = "chkDoppelteZylinder"
        Me.chkDoppelteZylinder.Size = New System.Drawing.Size(213, 18)
        Me.chkDoppelteZylinder.TabIndex = 51
        Me.chkDoppelteZylinder.Text = "Doppelte Zylinder mit ___Zahl einfügen"
        Me.chkDoppelteZylinder.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 3)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblEVVASonder)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbEvvSonder)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdEVVASonder)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(407, 298)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(215, 24)
        Me.FlowLayoutPanel1.TabIndex = 52
        Me.FlowLayoutPanel1.Visible = False
        '
        'lblEVVASonder
        '
        Me.lblEVVASonder.AutoSize = True
        Me.lblEVVASonder.Location = New System.Drawing.Point(3, 3)
        Me.lblEVVASonder.Margin = New System.Windows.Forms.Padding(3)
        Me.lblEVVASonder.Name = "lblEVVASonder"
        Me.lblEVVASonder.Size = New System.Drawing.Size(113, 14)
        Me.lblEVVASonder.TabIndex = 43
        Me.lblEVVASonder.TabStop = True
        Me.lblEVVASonder.Text = "EVVA Import (Sonder)"
        '
        'tbEvvSonder
        '
        Me.tbEvvSonder.Location = New System.Drawing.Point(122, 3)
        Me.tbEvvSonder.Name = "tbEvvSonder"
        Me.tbEvvSonder.Size = New System.Drawing.Size(36, 20)
        Me.tbEvvSonder.TabIndex = 44
        '
        'cmdEVVASonder
        '
        Me.cmdEVVASonder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEVVASonder.Location = New System.Drawing.Point(164, 3)
        Me.cmdEVVASonder.Name = "cmdEVVASonder"
        Me.cmdEVVASonder.Size = New System.Drawing.Size(30, 23)
        Me.cmdEVVASonder.TabIndex = 45
        Me.cmdEVVASonder.Text = "..."
        Me.cmdEVVASonder.UseVisualStyleBackColor = True
        '
        'chkDeleteDaten
        '
        Me.chkDeleteDaten.AutoSize = True
        Me.chkDeleteDaten.Checked = True
        Me.chkDeleteDaten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDeleteDaten.Location = New System.Drawing.Point(18, 554)
        Me.chkDeleteDaten.Name = "chkDeleteDaten"
        Me.chkDeleteDaten.Size = New System.Drawing.Size(219, 18)
        Me.chkDeleteDaten.TabIndex = 53
        Me.chkDeleteDaten.Text = "Schließanlagedaten beim Import löschen"
        Me.chkDeleteDaten.UseVisualStyleBackColor = True
        '
        'SMImpExp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(636, 585)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SMImpExp"
        Me.Text = "SMImpExp"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
