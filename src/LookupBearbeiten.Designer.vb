<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LookupBearbeiten
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LookupBearbeiten))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tbLookupLong = New System.Windows.Forms.TextBox()
        Me.cmdAddLookup = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tbLookupShort = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.dgLookup = New TORTERIO.TORTERIO_DataGridView()
        Me.colKategorie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWiShort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWiLong = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDelLookup = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLookupShortH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout
        Me.TableLayoutPanel2.SuspendLayout
        CType(Me.dgLookup,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 26.62037!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 73.37963!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 123!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 19!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tbLookupLong, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAddLookup, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.tbLookupShort, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.dgLookup, 1, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 281!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(562, 428)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label10, 2)
        Me.Label10.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label10.Location = New System.Drawing.Point(18, 5)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(153, 19)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Lookup bearbeiten"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 3)
        Me.Panel2.Location = New System.Drawing.Point(18, 33)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(521, 4)
        Me.Panel2.TabIndex = 5
        '
        'tbLookupLong
        '
        Me.tbLookupLong.Location = New System.Drawing.Point(125, 73)
        Me.tbLookupLong.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.tbLookupLong.MaxLength = 240
        Me.tbLookupLong.Name = "tbLookupLong"
        Me.tbLookupLong.Size = New System.Drawing.Size(291, 20)
        Me.tbLookupLong.TabIndex = 11
        '
        'cmdAddLookup
        '
        Me.cmdAddLookup.Image = CType(resources.GetObject("cmdAddLookup.Image"),System.Drawing.Image)
        Me.cmdAddLookup.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdAddLookup.Location = New System.Drawing.Point(422, 71)
        Me.cmdAddLookup.Name = "cmdAddLookup"
        Me.cmdAddLookup.Size = New System.Drawing.Size(92, 22)
        Me.cmdAddLookup.TabIndex = 94
        Me.cmdAddLookup.Text = "Hinzufügen"
        Me.cmdAddLookup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAddLookup.UseVisualStyleBackColor = true
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 3)
        Me.Panel1.Location = New System.Drawing.Point(18, 380)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(521, 4)
        Me.Panel1.TabIndex = 95
        '
        'tbLookupShort
        '
        Me.tbLookupShort.Location = New System.Drawing.Point(125, 43)
        Me.tbLookupShort.MaxLength = 50
        Me.tbLookupShort.Name = "tbLookupShort"
        Me.tbLookupShort.Size = New System.Drawing.Size(100, 20)
        Me.tbLookupShort.TabIndex = 96
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(18, 45)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 97
        Me.Label2.Text = "Kurzbezeichnung"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(18, 73)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 13)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "Langbezeichnung"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdSave, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdExit, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(377, 390)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(162, 35)
        Me.TableLayoutPanel2.TabIndex = 102
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Enabled = false
        Me.cmdSave.Location = New System.Drawing.Point(3, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 11
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = true
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(84, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "Schließen"
        Me.cmdExit.UseVisualStyleBackColor = true
        '
        'dgLookup
        '
        Me.dgLookup.AllowUserToAddRows = false
        Me.dgLookup.AllowUserToDeleteRows = false
        Me.dgLookup.AllowUserToResizeRows = false
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Cornsilk
        Me.dgLookup.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgLookup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.dgLookup.BackgroundColor = System.Drawing.Color.White
        Me.dgLookup.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(185,Byte),Integer), CType(CType(151,Byte),Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(185,Byte),Integer), CType(CType(151,Byte),Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgLookup.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgLookup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgLookup.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKategorie, Me.colWiShort, Me.colWiLong, Me.colDelLookup, Me.DataGridViewTextBoxColumn10, Me.colLookupShortH})
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgLookup, 3)
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLookup.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgLookup.EnableHeadersVisualStyles = false
        Me.dgLookup.Location = New System.Drawing.Point(15, 96)
        Me.dgLookup.Margin = New System.Windows.Forms.Padding(0)
        Me.dgLookup.MultiSelect = false
        Me.dgLookup.Name = "dgLookup"
        Me.dgLookup.RowHeadersWidth = 25
        Me.dgLookup.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgLookup.ShowEditingIcon = false
        Me.dgLookup.Size = New System.Drawing.Size(527, 279)
        Me.dgLookup.TabIndex = 6
        '
        'colKategorie
        '
        Me.colKategorie.DataPropertyName = "Type"
        Me.colKategorie.HeaderText = "Type"
        Me.colKategorie.Name = "colKategorie"
        Me.colKategorie.ReadOnly = true
        Me.colKategorie.Visible = false
        '
        'colWiShort
        '
        Me.colWiShort.DataPropertyName = "short"
        Me.colWiShort.HeaderText = "Kurzbezeichnung"
        Me.colWiShort.Name = "colWiShort"
        Me.colWiShort.Width = 120
        '
        'colWiLong
        '
        Me.colWiLong.DataPropertyName = "long"
        Me.colWiLong.HeaderText = "Langbezeichnung"
        Me.colWiLong.Name = "colWiLong"
        Me.colWiLong.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colWiLong.Width = 250
        '
        'colDelLookup
        '
        Me.colDelLookup.HeaderText = ""
        Me.colDelLookup.Image = CType(resources.GetObject("colDelLookup.Image"),System.Drawing.Image)
        Me.colDelLookup.Name = "colDelLookup"
        Me.colDelLookup.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDelLookup.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colDelLookup.Width = 20
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn10.HeaderText = ""
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = true
        '
        'colLookupShortH
        '
        Me.colLookupShortH.DataPropertyName = "short"
        Me.colLookupShortH.HeaderText = ""
        Me.colLookupShortH.Name = "colLookupShortH"
        Me.colLookupShortH.Visible = false
        '
        'LookupBearbeiten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "LookupBearbeiten"
        Me.Size = New System.Drawing.Size(562, 428)
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.TableLayoutPanel2.ResumeLayout(false)
        CType(Me.dgLookup,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdAddLookup As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dgLookup As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents colKategorie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWiShort As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWiLong As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDelLookup As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLookupShortH As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tbLookupLong As System.Windows.Forms.TextBox
    Friend WithEvents tbLookupShort As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdExit As Button
    Friend WithEvents cmdSave As Button
End Class
