<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FImpStartrowStartcol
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
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbueberschrift = New System.Windows.Forms.Label()
        Me.lbStartzeileZylinder = New System.Windows.Forms.Label()
        Me.nudZylinder = New System.Windows.Forms.NumericUpDown()
        Me.cmdWeiter = New System.Windows.Forms.Button()
        Me.lbZylinderanzahl = New System.Windows.Forms.Label()
        Me.cmbAnzahlZylinder = New System.Windows.Forms.ComboBox()
        Me.cmbZylinderbez = New System.Windows.Forms.ComboBox()
        Me.cmbZylindertyp = New System.Windows.Forms.ComboBox()
        Me.cmbZylindernr = New System.Windows.Forms.ComboBox()
        Me.lbZylinderbezeichnung = New System.Windows.Forms.Label()
        Me.lbZylindertyp = New System.Windows.Forms.Label()
        Me.lbZylindernr = New System.Windows.Forms.Label()
        Me.nudAnzahlSchluessel = New System.Windows.Forms.NumericUpDown()
        Me.lbStartspalteSchluessel = New System.Windows.Forms.Label()
        Me.lbSchluesselanzahl = New System.Windows.Forms.Label()
        Me.cmbSchluessel = New System.Windows.Forms.ComboBox()
        Me.lbSchluesselnr = New System.Windows.Forms.Label()
        Me.nudSchluesselnr = New System.Windows.Forms.NumericUpDown()
        Me.lbSchluesselname = New System.Windows.Forms.Label()
        Me.nudSchluesselname = New System.Windows.Forms.NumericUpDown()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.nudZylinder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAnzahlSchluessel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSchluesselnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSchluesselname, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 176.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbueberschrift, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbStartzeileZylinder, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.nudZylinder, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbZylinderanzahl, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbAnzahlZylinder, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbZylinderbez, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbZylindertyp, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbZylindernr, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lbZylinderbezeichnung, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lbZylindertyp, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lbZylindernr, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.nudAnzahlSchluessel, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lbStartspalteSchluessel, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lbSchluesselanzahl, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbSchluessel, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lbSchluesselnr, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.nudSchluesselnr, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.lbSchluesselname, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.nudSchluesselname, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 11)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 12
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(351, 350)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 5)
        Me.Panel3.Location = New System.Drawing.Point(3, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(345, 3)
        Me.Panel3.TabIndex = 15
        '
        'lbueberschrift
        '
        Me.lbueberschrift.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbueberschrift, 2)
        Me.lbueberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbueberschrift.Location = New System.Drawing.Point(3, 10)
        Me.lbueberschrift.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.lbueberschrift.Name = "lbueberschrift"
        Me.lbueberschrift.Size = New System.Drawing.Size(105, 16)
        Me.lbueberschrift.TabIndex = 0
        Me.lbueberschrift.Text = "lbUeberschrift"
        '
        'lbStartzeileZylinder
        '
        Me.lbStartzeileZylinder.AutoSize = True
        Me.lbStartzeileZylinder.Location = New System.Drawing.Point(3, 45)
        Me.lbStartzeileZylinder.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbStartzeileZylinder.Name = "lbStartzeileZylinder"
        Me.lbStartzeileZylinder.Size = New System.Drawing.Size(90, 13)
        Me.lbStartzeileZylinder.TabIndex = 16
        Me.lbStartzeileZylinder.Text = "Startzeile Zylinder"
        '
        'nudZylinder
        '
        Me.nudZylinder.Location = New System.Drawing.Point(178, 43)
        Me.nudZylinder.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudZylinder.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudZylinder.Name = "nudZylinder"
        Me.nudZylinder.Size = New System.Drawing.Size(49, 20)
        Me.nudZylinder.TabIndex = 17
        Me.nudZylinder.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmdWeiter
        '
        Me.cmdWeiter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdWeiter.Location = New System.Drawing.Point(7, 8)
        Me.cmdWeiter.Name = "cmdWeiter"
        Me.cmdWeiter.Size = New System.Drawing.Size(75, 23)
        Me.cmdWeiter.TabIndex = 19
        Me.cmdWeiter.Text = "Weiter"
        Me.cmdWeiter.UseVisualStyleBackColor = True
        '
        'lbZylinderanzahl
        '
        Me.lbZylinderanzahl.AutoSize = True
        Me.lbZylinderanzahl.Location = New System.Drawing.Point(3, 75)
        Me.lbZylinderanzahl.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbZylinderanzahl.Name = "lbZylinderanzahl"
        Me.lbZylinderanzahl.Size = New System.Drawing.Size(119, 13)
        Me.lbZylinderanzahl.TabIndex = 16
        Me.lbZylinderanzahl.Text = "Zylinderanzahl in Spalte"
        '
        'cmbAnzahlZylinder
        '
        Me.cmbAnzahlZylinder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnzahlZylinder.FormattingEnabled = True
        Me.cmbAnzahlZylinder.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K"})
        Me.cmbAnzahlZylinder.Location = New System.Drawing.Point(178, 73)
        Me.cmbAnzahlZylinder.Name = "cmbAnzahlZylinder"
        Me.cmbAnzahlZylinder.Size = New System.Drawing.Size(68, 21)
        Me.cmbAnzahlZylinder.TabIndex = 20
        '
        'cmbZylinderbez
        '
        Me.cmbZylinderbez.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZylinderbez.FormattingEnabled = True
        Me.cmbZylinderbez.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K"})
        Me.cmbZylinderbez.Location = New System.Drawing.Point(178, 103)
        Me.cmbZylinderbez.Name = "cmbZylinderbez"
        Me.cmbZylinderbez.Size = New System.Drawing.Size(68, 21)
        Me.cmbZylinderbez.TabIndex = 22
        '
        'cmbZylindertyp
        '
        Me.cmbZylindertyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZylindertyp.FormattingEnabled = True
        Me.cmbZylindertyp.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K"})
        Me.cmbZylindertyp.Location = New System.Drawing.Point(178, 133)
        Me.cmbZylindertyp.Name = "cmbZylindertyp"
        Me.cmbZylindertyp.Size = New System.Drawing.Size(68, 21)
        Me.cmbZylindertyp.TabIndex = 23
        '
        'cmbZylindernr
        '
        Me.cmbZylindernr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZylindernr.FormattingEnabled = True
        Me.cmbZylindernr.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K"})
        Me.cmbZylindernr.Location = New System.Drawing.Point(178, 163)
        Me.cmbZylindernr.Name = "cmbZylindernr"
        Me.cmbZylindernr.Size = New System.Drawing.Size(68, 21)
        Me.cmbZylindernr.TabIndex = 24
        '
        'lbZylinderbezeichnung
        '
        Me.lbZylinderbezeichnung.AutoSize = True
        Me.lbZylinderbezeichnung.Location = New System.Drawing.Point(3, 105)
        Me.lbZylinderbezeichnung.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbZylinderbezeichnung.Name = "lbZylinderbezeichnung"
        Me.lbZylinderbezeichnung.Size = New System.Drawing.Size(149, 13)
        Me.lbZylinderbezeichnung.TabIndex = 16
        Me.lbZylinderbezeichnung.Text = "Zylinderbezeichnung in Spalte"
        '
        'lbZylindertyp
        '
        Me.lbZylindertyp.AutoSize = True
        Me.lbZylindertyp.Location = New System.Drawing.Point(3, 135)
        Me.lbZylindertyp.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbZylindertyp.Name = "lbZylindertyp"
        Me.lbZylindertyp.Size = New System.Drawing.Size(102, 13)
        Me.lbZylindertyp.TabIndex = 16
        Me.lbZylindertyp.Text = "Zylindertyp in Spalte"
        '
        'lbZylindernr
        '
        Me.lbZylindernr.AutoSize = True
        Me.lbZylindernr.Location = New System.Drawing.Point(3, 165)
        Me.lbZylindernr.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbZylindernr.Name = "lbZylindernr"
        Me.lbZylindernr.Size = New System.Drawing.Size(100, 13)
        Me.lbZylindernr.TabIndex = 16
        Me.lbZylindernr.Text = "Zylindernr. in Spalte"
        '
        'nudAnzahlSchluessel
        '
        Me.nudAnzahlSchluessel.Location = New System.Drawing.Point(178, 223)
        Me.nudAnzahlSchluessel.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudAnzahlSchluessel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAnzahlSchluessel.Name = "nudAnzahlSchluessel"
        Me.nudAnzahlSchluessel.Size = New System.Drawing.Size(49, 20)
        Me.nudAnzahlSchluessel.TabIndex = 21
        Me.nudAnzahlSchluessel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbStartspalteSchluessel
        '
        Me.lbStartspalteSchluessel.AutoSize = True
        Me.lbStartspalteSchluessel.Location = New System.Drawing.Point(3, 195)
        Me.lbStartspalteSchluessel.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbStartspalteSchluessel.Name = "lbStartspalteSchluessel"
        Me.lbStartspalteSchluessel.Size = New System.Drawing.Size(105, 13)
        Me.lbStartspalteSchluessel.TabIndex = 16
        Me.lbStartspalteSchluessel.Text = "Startspalte Schlüssel"
        '
        'lbSchluesselanzahl
        '
        Me.lbSchluesselanzahl.AutoSize = True
        Me.lbSchluesselanzahl.Location = New System.Drawing.Point(3, 225)
        Me.lbSchluesselanzahl.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbSchluesselanzahl.Name = "lbSchluesselanzahl"
        Me.lbSchluesselanzahl.Size = New System.Drawing.Size(120, 13)
        Me.lbSchluesselanzahl.TabIndex = 16
        Me.lbSchluesselanzahl.Text = "Schlüsselanzahl in Zeile"
        '
        'cmbSchluessel
        '
        Me.cmbSchluessel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSchluessel.FormattingEnabled = True
        Me.cmbSchluessel.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K"})
        Me.cmbSchluessel.Location = New System.Drawing.Point(178, 193)
        Me.cmbSchluessel.Name = "cmbSchluessel"
        Me.cmbSchluessel.Size = New System.Drawing.Size(68, 21)
        Me.cmbSchluessel.TabIndex = 25
        '
        'lbSchluesselnr
        '
        Me.lbSchluesselnr.AutoSize = True
        Me.lbSchluesselnr.Location = New System.Drawing.Point(3, 255)
        Me.lbSchluesselnr.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbSchluesselnr.Name = "lbSchluesselnr"
        Me.lbSchluesselnr.Size = New System.Drawing.Size(101, 13)
        Me.lbSchluesselnr.TabIndex = 16
        Me.lbSchluesselnr.Text = "Schlüsselnr. in Zeile"
        '
        'nudSchluesselnr
        '
        Me.nudSchluesselnr.Location = New System.Drawing.Point(178, 253)
        Me.nudSchluesselnr.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudSchluesselnr.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSchluesselnr.Name = "nudSchluesselnr"
        Me.nudSchluesselnr.Size = New System.Drawing.Size(49, 20)
        Me.nudSchluesselnr.TabIndex = 26
        Me.nudSchluesselnr.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbSchluesselname
        '
        Me.lbSchluesselname.AutoSize = True
        Me.lbSchluesselname.Location = New System.Drawing.Point(3, 285)
        Me.lbSchluesselname.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbSchluesselname.Name = "lbSchluesselname"
        Me.lbSchluesselname.Size = New System.Drawing.Size(115, 13)
        Me.lbSchluesselname.TabIndex = 16
        Me.lbSchluesselname.Text = "Schlüsselname in Zeile"
        '
        'nudSchluesselname
        '
        Me.nudSchluesselname.Location = New System.Drawing.Point(178, 283)
        Me.nudSchluesselname.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudSchluesselname.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSchluesselname.Name = "nudSchluesselname"
        Me.nudSchluesselname.Size = New System.Drawing.Size(49, 20)
        Me.nudSchluesselname.TabIndex = 27
        Me.nudSchluesselname.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdWeiter, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdAbbrechen, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(178, 313)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(170, 34)
        Me.TableLayoutPanel2.TabIndex = 28
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(92, 8)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 20
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'FImpStartrowStartcol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 350)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "FImpStartrowStartcol"
        Me.Text = "Startzeilen / Startspalten "
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.nudZylinder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAnzahlSchluessel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSchluesselnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSchluesselname, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbueberschrift As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lbStartzeileZylinder As System.Windows.Forms.Label
    Friend WithEvents lbStartspalteSchluessel As System.Windows.Forms.Label
    Friend WithEvents nudZylinder As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdWeiter As System.Windows.Forms.Button
    Friend WithEvents lbZylinderanzahl As System.Windows.Forms.Label
    Friend WithEvents lbSchluesselanzahl As System.Windows.Forms.Label
    Friend WithEvents cmbAnzahlZylinder As System.Windows.Forms.ComboBox
    Friend WithEvents nudAnzahlSchluessel As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbZylinderbezeichnung As System.Windows.Forms.Label
    Friend WithEvents cmbZylinderbez As System.Windows.Forms.ComboBox
    Friend WithEvents cmbZylindertyp As System.Windows.Forms.ComboBox
    Friend WithEvents cmbZylindernr As System.Windows.Forms.ComboBox
    Friend WithEvents lbZylindertyp As System.Windows.Forms.Label
    Friend WithEvents lbZylindernr As System.Windows.Forms.Label
    Friend WithEvents cmbSchluessel As System.Windows.Forms.ComboBox
    Friend WithEvents lbSchluesselnr As System.Windows.Forms.Label
    Friend WithEvents nudSchluesselnr As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbSchluesselname As System.Windows.Forms.Label
    Friend WithEvents nudSchluesselname As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdAbbrechen As System.Windows.Forms.Button
End Class
