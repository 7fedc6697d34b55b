<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FKeyCopy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FKeyCopy))
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tbKeyNrNeu = New System.Windows.Forms.TextBox()
        Me.tbKeynameNeu = New System.Windows.Forms.TextBox()
        Me.tbKeyAlt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbUeberschrift = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.chkPersCopy = New System.Windows.Forms.CheckBox()
        Me.chkZylCopy = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbKeyAnzahl = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.tbKeyAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.Panel3.Location = New System.Drawing.Point(12, 31)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(352, 3)
        Me.Panel3.TabIndex = 35
        '
        'tbKeyNrNeu
        '
        Me.tbKeyNrNeu.Location = New System.Drawing.Point(153, 67)
        Me.tbKeyNrNeu.MaxLength = 50
        Me.tbKeyNrNeu.Name = "tbKeyNrNeu"
        Me.tbKeyNrNeu.Size = New System.Drawing.Size(45, 20)
        Me.tbKeyNrNeu.TabIndex = 32
        '
        'tbKeynameNeu
        '
        Me.tbKeynameNeu.Location = New System.Drawing.Point(153, 93)
        Me.tbKeynameNeu.MaxLength = 50
        Me.tbKeynameNeu.Name = "tbKeynameNeu"
        Me.tbKeynameNeu.Size = New System.Drawing.Size(211, 20)
        Me.tbKeynameNeu.TabIndex = 33
        '
        'tbKeyAlt
        '
        Me.tbKeyAlt.Location = New System.Drawing.Point(153, 41)
        Me.tbKeyAlt.Name = "tbKeyAlt"
        Me.tbKeyAlt.ReadOnly = True
        Me.tbKeyAlt.Size = New System.Drawing.Size(211, 20)
        Me.tbKeyAlt.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "zu kopierende Schlüssel"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 13)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "neuer Schlüsselname"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "neue Schlüsselnr."
        '
        'lbUeberschrift
        '
        Me.lbUeberschrift.AutoSize = True
        Me.lbUeberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUeberschrift.Location = New System.Drawing.Point(9, 11)
        Me.lbUeberschrift.Name = "lbUeberschrift"
        Me.lbUeberschrift.Size = New System.Drawing.Size(147, 16)
        Me.lbUeberschrift.TabIndex = 28
        Me.lbUeberschrift.Text = "Schlüssel kopieren "
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdClose, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdSave, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(199, 201)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(165, 29)
        Me.TableLayoutPanel2.TabIndex = 27
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(87, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Abbrechen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(3, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(74, 23)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Kopieren"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'chkPersCopy
        '
        Me.chkPersCopy.AutoSize = True
        Me.chkPersCopy.Location = New System.Drawing.Point(153, 178)
        Me.chkPersCopy.Name = "chkPersCopy"
        Me.chkPersCopy.Size = New System.Drawing.Size(190, 17)
        Me.chkPersCopy.TabIndex = 36
        Me.chkPersCopy.Text = "Personenzuweisungen mitkopieren"
        Me.chkPersCopy.UseVisualStyleBackColor = True
        '
        'chkZylCopy
        '
        Me.chkZylCopy.AutoSize = True
        Me.chkZylCopy.Checked = True
        Me.chkZylCopy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkZylCopy.Location = New System.Drawing.Point(153, 155)
        Me.chkZylCopy.Name = "chkZylCopy"
        Me.chkZylCopy.Size = New System.Drawing.Size(182, 17)
        Me.chkZylCopy.TabIndex = 37
        Me.chkZylCopy.Text = "Zylinderzuweisungen mitkopieren"
        Me.chkZylCopy.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Schlüsselanzahl"
        '
        'tbKeyAnzahl
        '
        Me.tbKeyAnzahl.Location = New System.Drawing.Point(153, 120)
        Me.tbKeyAnzahl.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tbKeyAnzahl.Name = "tbKeyAnzahl"
        Me.tbKeyAnzahl.Size = New System.Drawing.Size(45, 20)
        Me.tbKeyAnzahl.TabIndex = 38
        Me.tbKeyAnzahl.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'FKeyCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(371, 242)
        Me.Controls.Add(Me.tbKeyAnzahl)
        Me.Controls.Add(Me.chkZylCopy)
        Me.Controls.Add(Me.chkPersCopy)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.tbKeyNrNeu)
        Me.Controls.Add(Me.tbKeynameNeu)
        Me.Controls.Add(Me.tbKeyAlt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbUeberschrift)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FKeyCopy"
        Me.Text = "Schlüssel kopieren"
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.tbKeyAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tbKeyNrNeu As System.Windows.Forms.TextBox
    Friend WithEvents tbKeynameNeu As System.Windows.Forms.TextBox
    Friend WithEvents tbKeyAlt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbUeberschrift As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents chkPersCopy As System.Windows.Forms.CheckBox
    Friend WithEvents chkZylCopy As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbKeyAnzahl As System.Windows.Forms.NumericUpDown
End Class
