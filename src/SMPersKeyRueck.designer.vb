<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMPersKeyRueck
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMPersKeyRueck))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TVPersKeyRueck = New TORTERIO.TORTERIO_TreeView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.radKeyDefekt = New System.Windows.Forms.RadioButton()
        Me.radKeyVerlust = New System.Windows.Forms.RadioButton()
        Me.radKeyNormal = New System.Windows.Forms.RadioButton()
        Me.lbAngenommenVon = New System.Windows.Forms.Label()
        Me.lbAngenommenVon2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.ckBestaetigung = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbAnmerkung = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmbSA = New System.Windows.Forms.ComboBox()
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.38227!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 57.61773!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TVPersKeyRueck, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lbAngenommenVon, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lbAngenommenVon2, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.DateTimePicker1, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdHelp, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ckBestaetigung, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnmerkung, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbSA, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 12
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 185.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(420, 449)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 3)
        Me.Panel1.Location = New System.Drawing.Point(3, 413)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(414, 4)
        Me.Panel1.TabIndex = 23
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 3)
        Me.Panel2.Location = New System.Drawing.Point(3, 278)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(414, 4)
        Me.Panel2.TabIndex = 14
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 3)
        Me.Panel3.Location = New System.Drawing.Point(3, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(414, 4)
        Me.Panel3.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 19)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Schlüsselrückgabe"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(151, 70)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Label4"
        '
        'TVPersKeyRueck
        '
        Me.TVPersKeyRueck.CheckBoxes = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.TVPersKeyRueck, 2)
        Me.hlp.SetHelpKeyword(Me.TVPersKeyRueck, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyPers" & _
        "onal")
        Me.hlp.SetHelpNavigator(Me.TVPersKeyRueck, System.Windows.Forms.HelpNavigator.Topic)
        Me.TVPersKeyRueck.Location = New System.Drawing.Point(151, 93)
        Me.TVPersKeyRueck.Name = "TVPersKeyRueck"
        Me.hlp.SetShowHelp(Me.TVPersKeyRueck, True)
        Me.TVPersKeyRueck.ShowLines = False
        Me.TVPersKeyRueck.ShowPlusMinus = False
        Me.TVPersKeyRueck.ShowRootLines = False
        Me.TVPersKeyRueck.Size = New System.Drawing.Size(256, 179)
        Me.TVPersKeyRueck.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 68)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Personen"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 147.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.radKeyDefekt, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.radKeyVerlust, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.radKeyNormal, 0, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 93)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(128, 179)
        Me.TableLayoutPanel2.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Schlüssel"
        '
        'radKeyDefekt
        '
        Me.radKeyDefekt.AutoSize = True
        Me.hlp.SetHelpKeyword(Me.radKeyDefekt, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyPers" & _
        "onal")
        Me.hlp.SetHelpNavigator(Me.radKeyDefekt, System.Windows.Forms.HelpNavigator.Topic)
        Me.radKeyDefekt.Location = New System.Drawing.Point(3, 157)
        Me.radKeyDefekt.Name = "radKeyDefekt"
        Me.hlp.SetShowHelp(Me.radKeyDefekt, True)
        Me.radKeyDefekt.Size = New System.Drawing.Size(57, 17)
        Me.radKeyDefekt.TabIndex = 1
        Me.radKeyDefekt.Text = "Defekt"
        Me.radKeyDefekt.UseVisualStyleBackColor = True
        '
        'radKeyVerlust
        '
        Me.radKeyVerlust.AutoSize = True
        Me.hlp.SetHelpKeyword(Me.radKeyVerlust, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyPers" & _
        "onal")
        Me.hlp.SetHelpNavigator(Me.radKeyVerlust, System.Windows.Forms.HelpNavigator.Topic)
        Me.radKeyVerlust.Location = New System.Drawing.Point(3, 132)
        Me.radKeyVerlust.Name = "radKeyVerlust"
        Me.hlp.SetShowHelp(Me.radKeyVerlust, True)
        Me.radKeyVerlust.Size = New System.Drawing.Size(57, 17)
        Me.radKeyVerlust.TabIndex = 0
        Me.radKeyVerlust.Text = "Verlust"
        Me.radKeyVerlust.UseVisualStyleBackColor = True
        '
        'radKeyNormal
        '
        Me.radKeyNormal.AutoSize = True
        Me.radKeyNormal.Checked = True
        Me.hlp.SetHelpKeyword(Me.radKeyNormal, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyPers" & _
        "onal")
        Me.hlp.SetHelpNavigator(Me.radKeyNormal, System.Windows.Forms.HelpNavigator.Topic)
        Me.radKeyNormal.Location = New System.Drawing.Point(3, 107)
        Me.radKeyNormal.Name = "radKeyNormal"
        Me.hlp.SetShowHelp(Me.radKeyNormal, True)
        Me.radKeyNormal.Size = New System.Drawing.Size(117, 17)
        Me.radKeyNormal.TabIndex = 3
        Me.radKeyNormal.TabStop = True
        Me.radKeyNormal.Text = "Normale Rückgabe"
        Me.radKeyNormal.UseVisualStyleBackColor = True
        '
        'lbAngenommenVon
        '
        Me.lbAngenommenVon.AutoSize = True
        Me.lbAngenommenVon.Location = New System.Drawing.Point(3, 290)
        Me.lbAngenommenVon.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.lbAngenommenVon.Name = "lbAngenommenVon"
        Me.lbAngenommenVon.Size = New System.Drawing.Size(93, 13)
        Me.lbAngenommenVon.TabIndex = 25
        Me.lbAngenommenVon.Text = "Angenommen von"
        '
        'lbAngenommenVon2
        '
        Me.lbAngenommenVon2.AutoSize = True
        Me.lbAngenommenVon2.Location = New System.Drawing.Point(151, 290)
        Me.lbAngenommenVon2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.lbAngenommenVon2.Name = "lbAngenommenVon2"
        Me.lbAngenommenVon2.Size = New System.Drawing.Size(39, 13)
        Me.lbAngenommenVon2.TabIndex = 26
        Me.lbAngenommenVon2.Text = "Label5"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 315)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Angenommen am"
        '
        'DateTimePicker1
        '
        Me.hlp.SetHelpKeyword(Me.DateTimePicker1, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyPers" & _
        "onal")
        Me.hlp.SetHelpNavigator(Me.DateTimePicker1, System.Windows.Forms.HelpNavigator.Topic)
        Me.DateTimePicker1.Location = New System.Drawing.Point(151, 313)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.hlp.SetShowHelp(Me.DateTimePicker1, True)
        Me.DateTimePicker1.Size = New System.Drawing.Size(195, 20)
        Me.DateTimePicker1.TabIndex = 28
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(386, 3)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(31, 23)
        Me.cmdHelp.TabIndex = 7
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'ckBestaetigung
        '
        Me.ckBestaetigung.AutoSize = True
        Me.ckBestaetigung.Checked = True
        Me.ckBestaetigung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TableLayoutPanel1.SetColumnSpan(Me.ckBestaetigung, 2)
        Me.hlp.SetHelpKeyword(Me.ckBestaetigung, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyPers" & _
        "onal")
        Me.hlp.SetHelpNavigator(Me.ckBestaetigung, System.Windows.Forms.HelpNavigator.Topic)
        Me.ckBestaetigung.Location = New System.Drawing.Point(3, 340)
        Me.ckBestaetigung.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.ckBestaetigung.Name = "ckBestaetigung"
        Me.hlp.SetShowHelp(Me.ckBestaetigung, True)
        Me.ckBestaetigung.Size = New System.Drawing.Size(141, 17)
        Me.ckBestaetigung.TabIndex = 24
        Me.ckBestaetigung.Text = "Bestätigung ausdrucken"
        Me.ckBestaetigung.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 365)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(131, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Anmerkung für Zuweisung"
        '
        'tbAnmerkung
        '
        Me.tbAnmerkung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tbAnmerkung.Location = New System.Drawing.Point(151, 363)
        Me.tbAnmerkung.MaxLength = 250
        Me.tbAnmerkung.Multiline = True
        Me.tbAnmerkung.Name = "tbAnmerkung"
        Me.tbAnmerkung.Size = New System.Drawing.Size(195, 44)
        Me.tbAnmerkung.TabIndex = 31
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 2)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdExit)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdSave)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(220, 424)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(200, 25)
        Me.FlowLayoutPanel1.TabIndex = 29
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(114, 0)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(83, 23)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "Abbrechen"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdSave.Location = New System.Drawing.Point(33, 0)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "Rückgabe"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmbSA
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbSA, 2)
        Me.cmbSA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSA.Enabled = False
        Me.cmbSA.FormattingEnabled = True
        Me.cmbSA.Location = New System.Drawing.Point(3, 43)
        Me.cmbSA.Name = "cmbSA"
        Me.cmbSA.Size = New System.Drawing.Size(343, 21)
        Me.cmbSA.TabIndex = 32
        '
        'SMPersKeyRueck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "SMPersKeyRueck"
        Me.Size = New System.Drawing.Size(420, 449)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TVPersKeyRueck As System.Windows.Forms.TreeView
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents radKeyVerlust As System.Windows.Forms.RadioButton
    Friend WithEvents radKeyDefekt As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radKeyNormal As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ckBestaetigung As System.Windows.Forms.CheckBox
    Friend WithEvents lbAngenommenVon As System.Windows.Forms.Label
    Friend WithEvents lbAngenommenVon2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents cmdExit As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbAnmerkung As System.Windows.Forms.TextBox
    Friend WithEvents cmbSA As ComboBox
End Class
