<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FUnterschluesselEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FUnterschluesselEdit))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbText = New System.Windows.Forms.Label()
        Me.radText = New System.Windows.Forms.RadioButton()
        Me.radAnzahl = New System.Windows.Forms.RadioButton()
        Me.tbUSchluessel = New System.Windows.Forms.TextBox()
        Me.NUpd = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.NumericUpDownNext = New System.Windows.Forms.NumericUpDown()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgUnterschluessel = New TORTERIO.TORTERIO_DataGridView()
        Me.panLiegBearbControls = New System.Windows.Forms.Panel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        CType(Me.NUpd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDownNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgUnterschluessel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLiegBearbControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbText
        '
        Me.lbText.AutoSize = True
        Me.lbText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbText.Location = New System.Drawing.Point(12, 19)
        Me.lbText.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.lbText.Name = "lbText"
        Me.lbText.Size = New System.Drawing.Size(88, 15)
        Me.lbText.TabIndex = 0
        Me.lbText.Text = "Unterschlüssel"
        '
        'radText
        '
        Me.radText.AutoSize = True
        Me.radText.Location = New System.Drawing.Point(24, 52)
        Me.radText.Margin = New System.Windows.Forms.Padding(40, 3, 10, 3)
        Me.radText.Name = "radText"
        Me.radText.Size = New System.Drawing.Size(46, 17)
        Me.radText.TabIndex = 1
        Me.radText.Text = "Text"
        Me.radText.UseVisualStyleBackColor = True
        '
        'radAnzahl
        '
        Me.radAnzahl.AutoSize = True
        Me.radAnzahl.Checked = True
        Me.radAnzahl.Location = New System.Drawing.Point(24, 26)
        Me.radAnzahl.Margin = New System.Windows.Forms.Padding(40, 3, 3, 3)
        Me.radAnzahl.Name = "radAnzahl"
        Me.radAnzahl.Size = New System.Drawing.Size(57, 17)
        Me.radAnzahl.TabIndex = 2
        Me.radAnzahl.TabStop = True
        Me.radAnzahl.Text = "Anzahl"
        Me.radAnzahl.UseVisualStyleBackColor = True
        '
        'tbUSchluessel
        '
        Me.tbUSchluessel.Location = New System.Drawing.Point(109, 54)
        Me.tbUSchluessel.MaxLength = 500
        Me.tbUSchluessel.Name = "tbUSchluessel"
        Me.tbUSchluessel.Size = New System.Drawing.Size(284, 20)
        Me.tbUSchluessel.TabIndex = 3
        '
        'NUpd
        '
        Me.NUpd.Location = New System.Drawing.Point(109, 28)
        Me.NUpd.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUpd.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUpd.Name = "NUpd"
        Me.NUpd.Size = New System.Drawing.Size(75, 20)
        Me.NUpd.TabIndex = 4
        Me.NUpd.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmdAdd)
        Me.GroupBox1.Controls.Add(Me.NumericUpDownNext)
        Me.GroupBox1.Controls.Add(Me.NUpd)
        Me.GroupBox1.Controls.Add(Me.radText)
        Me.GroupBox1.Controls.Add(Me.tbUSchluessel)
        Me.GroupBox1.Controls.Add(Me.radAnzahl)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 38)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(624, 83)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(239, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "beginnend mit"
        '
        'cmdAdd
        '
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.Location = New System.Drawing.Point(533, 51)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(85, 24)
        Me.cmdAdd.TabIndex = 5
        Me.cmdAdd.Text = "Hinzufügen"
        Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.cmdAdd, "Unterschlüssel hinzufügen")
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'NumericUpDownNext
        '
        Me.NumericUpDownNext.Location = New System.Drawing.Point(318, 28)
        Me.NumericUpDownNext.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownNext.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownNext.Name = "NumericUpDownNext"
        Me.NumericUpDownNext.Size = New System.Drawing.Size(75, 20)
        Me.NumericUpDownNext.TabIndex = 4
        Me.NumericUpDownNext.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.Panel1.Location = New System.Drawing.Point(15, 128)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(624, 3)
        Me.Panel1.TabIndex = 3
        '
        'dgUnterschluessel
        '
        Me.dgUnterschluessel.AllowUserToAddRows = False
        Me.dgUnterschluessel.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Cornsilk
        Me.dgUnterschluessel.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgUnterschluessel.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgUnterschluessel.BackgroundColor = System.Drawing.Color.White
        Me.dgUnterschluessel.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUnterschluessel.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgUnterschluessel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUnterschluessel.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgUnterschluessel.EnableHeadersVisualStyles = False
        Me.dgUnterschluessel.Location = New System.Drawing.Point(9, 134)
        Me.dgUnterschluessel.Margin = New System.Windows.Forms.Padding(0)
        Me.dgUnterschluessel.MultiSelect = False
        Me.dgUnterschluessel.Name = "dgUnterschluessel"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUnterschluessel.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgUnterschluessel.RowHeadersWidth = 25
        Me.dgUnterschluessel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgUnterschluessel.ShowEditingIcon = False
        Me.dgUnterschluessel.Size = New System.Drawing.Size(630, 282)
        Me.dgUnterschluessel.TabIndex = 27
        '
        'panLiegBearbControls
        '
        Me.panLiegBearbControls.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panLiegBearbControls.Controls.Add(Me.cmdClose)
        Me.panLiegBearbControls.Controls.Add(Me.cmdSave)
        Me.panLiegBearbControls.Location = New System.Drawing.Point(316, 419)
        Me.panLiegBearbControls.Name = "panLiegBearbControls"
        Me.panLiegBearbControls.Size = New System.Drawing.Size(323, 26)
        Me.panLiegBearbControls.TabIndex = 10000
        '
        'cmdClose
        '
        Me.cmdClose.CausesValidation = False
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(245, 0)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(78, 24)
        Me.cmdClose.TabIndex = 50
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.CausesValidation = False
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(147, 0)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(87, 24)
        Me.cmdSave.TabIndex = 49
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'FUnterschluesselEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(654, 450)
        Me.Controls.Add(Me.panLiegBearbControls)
        Me.Controls.Add(Me.dgUnterschluessel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbText)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FUnterschluesselEdit"
        Me.Text = "Unterschlüssel bearbeiten"
        CType(Me.NUpd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDownNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgUnterschluessel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLiegBearbControls.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbText As Label
    Friend WithEvents radText As RadioButton
    Friend WithEvents radAnzahl As RadioButton
    Friend WithEvents tbUSchluessel As TextBox
    Friend WithEvents NUpd As NumericUpDown
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cmdAdd As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Panel1 As Panel
    Friend WithEvents dgUnterschluessel As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents panLiegBearbControls As Panel
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents NumericUpDownNext As NumericUpDown
End Class
