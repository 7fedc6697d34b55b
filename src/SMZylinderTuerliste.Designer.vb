<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMZylinderTuerliste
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMZylinderTuerliste))
        Me.dgTuerliste = New TORTERIO.TORTERIO_DataGridView()
        Me.colFensterTuer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGeschoss = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRKVID = New TORTERIO.TORTERIO_LinkColumn()
        Me.colTuerInnen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTuersnr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.picFilter = New System.Windows.Forms.PictureBox()
        Me.txtFilterZylinder = New System.Windows.Forms.TextBox()
        Me.lbFilter = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgTuerliste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgTuerliste
        '
        Me.dgTuerliste.AllowUserToAddRows = False
        Me.dgTuerliste.AllowUserToDeleteRows = False
        Me.dgTuerliste.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Cornsilk
        Me.dgTuerliste.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgTuerliste.BackgroundColor = System.Drawing.Color.White
        Me.dgTuerliste.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTuerliste.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTuerliste.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFensterTuer, Me.colGeschoss, Me.colRKVID, Me.colTuerInnen, Me.colTuersnr})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTuerliste.EnableHeadersVisualStyles = False
        Me.dgTuerliste.Location = New System.Drawing.Point(0, 30)
        Me.dgTuerliste.Margin = New System.Windows.Forms.Padding(0)
        Me.dgTuerliste.MultiSelect = False
        Me.dgTuerliste.Name = "dgTuerliste"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTuerliste.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgTuerliste.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgTuerliste.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgTuerliste.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgTuerliste.RowHeadersWidth = 25
        Me.dgTuerliste.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTuerliste.ShowEditingIcon = False
        Me.dgTuerliste.Size = New System.Drawing.Size(551, 218)
        Me.dgTuerliste.TabIndex = 2
        '
        'colFensterTuer
        '
        Me.colFensterTuer.DataPropertyName = "FensterTuer"
        Me.colFensterTuer.HeaderText = ""
        Me.colFensterTuer.Name = "colFensterTuer"
        Me.colFensterTuer.ReadOnly = True
        Me.colFensterTuer.Width = 20
        '
        'colGeschoss
        '
        Me.colGeschoss.DataPropertyName = "geschoss"
        Me.colGeschoss.HeaderText = "Geschoß"
        Me.colGeschoss.Name = "colGeschoss"
        Me.colGeschoss.ReadOnly = True
        Me.colGeschoss.Width = 70
        '
        'colRKVID
        '
        Me.colRKVID.DataPropertyName = "rkv_id"
        DataGridViewCellStyle5.NullValue = "**ND**"
        Me.colRKVID.DefaultCellStyle = DataGridViewCellStyle5
        Me.colRKVID.HeaderText = "RKV-ID"
        Me.colRKVID.Name = "colRKVID"
        Me.colRKVID.ReadOnly = True
        Me.colRKVID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colRKVID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colRKVID.VisitedLinkColor = System.Drawing.Color.Blue
        Me.colRKVID.Width = 120
        '
        'colTuerInnen
        '
        Me.colTuerInnen.DataPropertyName = "INNEN"
        Me.colTuerInnen.HeaderText = "Tür/Fenster Innen"
        Me.colTuerInnen.Name = "colTuerInnen"
        Me.colTuerInnen.ReadOnly = True
        Me.colTuerInnen.Width = 150
        '
        'colTuersnr
        '
        Me.colTuersnr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colTuersnr.DataPropertyName = "tuersnr"
        Me.colTuersnr.HeaderText = "TSNR"
        Me.colTuersnr.Name = "colTuersnr"
        Me.colTuersnr.ReadOnly = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(473, 251)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'picFilter
        '
        Me.picFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picFilter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.picFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFilter.Image = CType(resources.GetObject("picFilter.Image"), System.Drawing.Image)
        Me.picFilter.Location = New System.Drawing.Point(526, 5)
        Me.picFilter.Name = "picFilter"
        Me.picFilter.Size = New System.Drawing.Size(22, 22)
        Me.picFilter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFilter.TabIndex = 151
        Me.picFilter.TabStop = False
        '
        'txtFilterZylinder
        '
        Me.txtFilterZylinder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilterZylinder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilterZylinder.ForeColor = System.Drawing.Color.Gray
        Me.txtFilterZylinder.Location = New System.Drawing.Point(365, 5)
        Me.txtFilterZylinder.MaxLength = 100
        Me.txtFilterZylinder.Name = "txtFilterZylinder"
        Me.txtFilterZylinder.Size = New System.Drawing.Size(162, 22)
        Me.txtFilterZylinder.TabIndex = 149
        '
        'lbFilter
        '
        Me.lbFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFilter.AutoSize = True
        Me.lbFilter.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFilter.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbFilter.Location = New System.Drawing.Point(286, 9)
        Me.lbFilter.Name = "lbFilter"
        Me.lbFilter.Size = New System.Drawing.Size(46, 15)
        Me.lbFilter.TabIndex = 150
        Me.lbFilter.Text = "lbFilter"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 260)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 152
        Me.Label1.Text = "F = Fenster  /  T = Tür"
        '
        'SMZylinderTuerliste
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(550, 280)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picFilter)
        Me.Controls.Add(Me.txtFilterZylinder)
        Me.Controls.Add(Me.lbFilter)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.dgTuerliste)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SMZylinderTuerliste"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gehe zu Plan"
        CType(Me.dgTuerliste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgTuerliste As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents picFilter As System.Windows.Forms.PictureBox
    Friend WithEvents txtFilterZylinder As System.Windows.Forms.TextBox
    Friend WithEvents lbFilter As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents colFensterTuer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGeschoss As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRKVID As TORTERIO.TORTERIO_LinkColumn
    Friend WithEvents colTuerInnen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTuersnr As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
