<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMSchluesselEdit
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMSchluesselEdit))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbAnlage = New System.Windows.Forms.ComboBox()
        Me.tbKeyNr = New System.Windows.Forms.TextBox()
        Me.tbKeyName = New System.Windows.Forms.TextBox()
        Me.cbHersteller = New System.Windows.Forms.ComboBox()
        Me.tbKeyAnzahl = New System.Windows.Forms.TextBox()
        Me.cbKeyArt = New System.Windows.Forms.ComboBox()
        Me.cbKeyMehrfach = New System.Windows.Forms.ComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picPlusMinus = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbSchluesselbeschreibung = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdEnd = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPlusMinus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Controls.Add(Me.cmdSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(771, 373)
        Me.Panel1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 177.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 71.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdHelp, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.cbAnlage, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.tbKeyNr, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbKeyName, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cbHersteller, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.tbKeyAnzahl, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cbKeyArt, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cbKeyMehrfach, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 3, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.picPlusMinus, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.tbSchluesselbeschreibung, 1, 5)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 11
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(756, 315)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(711, 4)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(41, 28)
        Me.cmdHelp.TabIndex = 236
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(4, 6)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(101, 24)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Schlüssel"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 4)
        Me.Panel3.Location = New System.Drawing.Point(4, 41)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(748, 4)
        Me.Panel3.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 4)
        Me.Panel2.Location = New System.Drawing.Point(4, 303)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(748, 5)
        Me.Panel2.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 55)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "für Anlage"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 86)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 17)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Schlüssel-Nr"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 117)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 17)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Schlüssel-Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 179)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 17)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Hersteller"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 210)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 17)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Anzahl"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 241)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 17)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Schlüssel-Art"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 272)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(125, 17)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Mehrfach sperrbar"
        '
        'cbAnlage
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbAnlage, 2)
        Me.cbAnlage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAnlage.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbAnlage, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" &
        "dit")
        Me.hlp.SetHelpNavigator(Me.cbAnlage, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbAnlage.Location = New System.Drawing.Point(181, 53)
        Me.cbAnlage.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbAnlage.Name = "cbAnlage"
        Me.hlp.SetShowHelp(Me.cbAnlage, True)
        Me.cbAnlage.Size = New System.Drawing.Size(451, 24)
        Me.cbAnlage.TabIndex = 15
        '
        'tbKeyNr
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbKeyNr, 2)
        Me.hlp.SetHelpKeyword(Me.tbKeyNr, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" &
        "dit")
        Me.hlp.SetHelpNavigator(Me.tbKeyNr, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbKeyNr.Location = New System.Drawing.Point(181, 84)
        Me.tbKeyNr.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbKeyNr.MaxLength = 50
        Me.tbKeyNr.Name = "tbKeyNr"
        Me.hlp.SetShowHelp(Me.tbKeyNr, True)
        Me.tbKeyNr.Size = New System.Drawing.Size(451, 22)
        Me.tbKeyNr.TabIndex = 16
        '
        'tbKeyName
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbKeyName, 2)
        Me.hlp.SetHelpKeyword(Me.tbKeyName, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" &
        "dit")
        Me.hlp.SetHelpNavigator(Me.tbKeyName, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbKeyName.Location = New System.Drawing.Point(181, 115)
        Me.tbKeyName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbKeyName.MaxLength = 50
        Me.tbKeyName.Name = "tbKeyName"
        Me.hlp.SetShowHelp(Me.tbKeyName, True)
        Me.tbKeyName.Size = New System.Drawing.Size(451, 22)
        Me.tbKeyName.TabIndex = 17
        '
        'cbHersteller
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbHersteller, 2)
        Me.cbHersteller.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHersteller.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbHersteller, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" &
        "dit")
        Me.hlp.SetHelpNavigator(Me.cbHersteller, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbHersteller.Location = New System.Drawing.Point(181, 177)
        Me.cbHersteller.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbHersteller.Name = "cbHersteller"
        Me.hlp.SetShowHelp(Me.cbHersteller, True)
        Me.cbHersteller.Size = New System.Drawing.Size(451, 24)
        Me.cbHersteller.TabIndex = 18
        '
        'tbKeyAnzahl
        '
        Me.hlp.SetHelpKeyword(Me.tbKeyAnzahl, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" &
        "dit")
        Me.hlp.SetHelpNavigator(Me.tbKeyAnzahl, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbKeyAnzahl.Location = New System.Drawing.Point(181, 208)
        Me.tbKeyAnzahl.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbKeyAnzahl.MaxLength = 5
        Me.tbKeyAnzahl.Name = "tbKeyAnzahl"
        Me.hlp.SetShowHelp(Me.tbKeyAnzahl, True)
        Me.tbKeyAnzahl.Size = New System.Drawing.Size(51, 22)
        Me.tbKeyAnzahl.TabIndex = 19
        Me.tbKeyAnzahl.Text = "1"
        '
        'cbKeyArt
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbKeyArt, 2)
        Me.cbKeyArt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKeyArt.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbKeyArt, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" &
        "dit")
        Me.hlp.SetHelpNavigator(Me.cbKeyArt, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbKeyArt.Location = New System.Drawing.Point(181, 239)
        Me.cbKeyArt.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbKeyArt.Name = "cbKeyArt"
        Me.hlp.SetShowHelp(Me.cbKeyArt, True)
        Me.cbKeyArt.Size = New System.Drawing.Size(451, 24)
        Me.cbKeyArt.TabIndex = 20
        '
        'cbKeyMehrfach
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbKeyMehrfach, 2)
        Me.cbKeyMehrfach.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKeyMehrfach.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbKeyMehrfach, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" &
        "dit")
        Me.hlp.SetHelpNavigator(Me.cbKeyMehrfach, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbKeyMehrfach.Location = New System.Drawing.Point(181, 270)
        Me.cbKeyMehrfach.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbKeyMehrfach.Name = "cbKeyMehrfach"
        Me.hlp.SetShowHelp(Me.cbKeyMehrfach, True)
        Me.cbKeyMehrfach.Size = New System.Drawing.Size(451, 24)
        Me.cbKeyMehrfach.TabIndex = 21
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(691, 241)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(31, 21)
        Me.PictureBox1.TabIndex = 27
        Me.PictureBox1.TabStop = False
        '
        'picPlusMinus
        '
        Me.picPlusMinus.Image = CType(resources.GetObject("picPlusMinus.Image"), System.Drawing.Image)
        Me.picPlusMinus.Location = New System.Drawing.Point(252, 208)
        Me.picPlusMinus.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.picPlusMinus.Name = "picPlusMinus"
        Me.picPlusMinus.Size = New System.Drawing.Size(31, 23)
        Me.picPlusMinus.TabIndex = 237
        Me.picPlusMinus.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picPlusMinus, "Schlüsselanzahl verändern")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 148)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(154, 17)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Schlüsselbeschreibung"
        '
        'tbSchluesselbeschreibung
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbSchluesselbeschreibung, 2)
        Me.tbSchluesselbeschreibung.Location = New System.Drawing.Point(181, 146)
        Me.tbSchluesselbeschreibung.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbSchluesselbeschreibung.Name = "tbSchluesselbeschreibung"
        Me.tbSchluesselbeschreibung.Size = New System.Drawing.Size(451, 22)
        Me.tbSchluesselbeschreibung.TabIndex = 238
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdExit, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdEnd, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(493, 326)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(267, 43)
        Me.TableLayoutPanel2.TabIndex = 25
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(137, 4)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(123, 28)
        Me.cmdExit.TabIndex = 24
        Me.cmdExit.Text = "Abbrechen"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdEnd
        '
        Me.cmdEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEnd.Location = New System.Drawing.Point(6, 4)
        Me.cmdEnd.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(123, 28)
        Me.cmdEnd.TabIndex = 22
        Me.cmdEnd.Text = "Ok"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSave.Location = New System.Drawing.Point(89, 330)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(100, 28)
        Me.cmdSave.TabIndex = 23
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        Me.cmdSave.Visible = False
        '
        'SMSchluesselEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "SMSchluesselEdit"
        Me.Size = New System.Drawing.Size(771, 373)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPlusMinus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbAnlage As System.Windows.Forms.ComboBox
    Friend WithEvents tbKeyNr As System.Windows.Forms.TextBox
    Friend WithEvents tbKeyName As System.Windows.Forms.TextBox
    Friend WithEvents cbHersteller As System.Windows.Forms.ComboBox
    Friend WithEvents tbKeyAnzahl As System.Windows.Forms.TextBox
    Friend WithEvents cbKeyArt As System.Windows.Forms.ComboBox
    Friend WithEvents cbKeyMehrfach As System.Windows.Forms.ComboBox
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents picPlusMinus As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbSchluesselbeschreibung As TextBox
End Class
