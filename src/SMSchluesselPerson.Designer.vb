<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMSchluesselPerson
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMSchluesselPerson))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ckShowZuweisungBericht = New System.Windows.Forms.CheckBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.lbPerson = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ckUebernahme = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbAusgegebenVon = New System.Windows.Forms.Label()
        Me.tbName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbAnzahl = New System.Windows.Forms.NumericUpDown()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkUnterschluessel = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdObjManInt = New System.Windows.Forms.Button()
        Me.chkReservierung = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbAnmerkung = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.dtpErinnerung = New System.Windows.Forms.DateTimePicker()
        Me.NudHour = New System.Windows.Forms.NumericUpDown()
        Me.NudMin = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbErinnerungsPerson = New System.Windows.Forms.TextBox()
        Me.cmdErinnerungsPerson = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdSaveAndSigne = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.tbAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.NudHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(495, 499)
        Me.Panel1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 276.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ckShowZuweisungBericht, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdHelp, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.DateTimePicker1, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lbPerson, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.ckUebernahme, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lbAusgegebenVon, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.tbName, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnzahl, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 17)
        Me.TableLayoutPanel1.Controls.Add(Me.chkUnterschluessel, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdObjManInt, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkReservierung, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnmerkung, 1, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 1, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.tbErinnerungsPerson, 1, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdErinnerungsPerson, 2, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 18)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 19
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(495, 499)
        Me.TableLayoutPanel1.TabIndex = 222
        '
        'ckShowZuweisungBericht
        '
        Me.ckShowZuweisungBericht.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.ckShowZuweisungBericht, 2)
        Me.ckShowZuweisungBericht.Location = New System.Drawing.Point(15, 233)
        Me.ckShowZuweisungBericht.Margin = New System.Windows.Forms.Padding(15, 5, 3, 3)
        Me.ckShowZuweisungBericht.Name = "ckShowZuweisungBericht"
        Me.ckShowZuweisungBericht.Size = New System.Drawing.Size(261, 17)
        Me.ckShowZuweisungBericht.TabIndex = 249
        Me.ckShowZuweisungBericht.Text = "Schlüssel-Zylinder Zuweisung im Bericht anzeigen"
        Me.ckShowZuweisungBericht.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(466, 3)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(26, 23)
        Me.cmdHelp.TabIndex = 237
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 3)
        Me.Panel2.Location = New System.Drawing.Point(3, 196)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(489, 3)
        Me.Panel2.TabIndex = 225
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label10, 2)
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 5)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(262, 19)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Schlüssel einer Person zuweisen"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 43)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 222
        Me.Label2.Text = "Schlüssel"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(173, 45)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 223
        Me.Label3.Text = "Label3"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 3)
        Me.Panel3.Location = New System.Drawing.Point(3, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(489, 3)
        Me.Panel3.TabIndex = 224
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(173, 108)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(209, 20)
        Me.DateTimePicker1.TabIndex = 226
        '
        'lbPerson
        '
        Me.lbPerson.AutoSize = True
        Me.lbPerson.Location = New System.Drawing.Point(3, 70)
        Me.lbPerson.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.lbPerson.Name = "lbPerson"
        Me.lbPerson.Size = New System.Drawing.Size(94, 13)
        Me.lbPerson.TabIndex = 221
        Me.lbPerson.Text = "Person auswählen"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 110)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 227
        Me.Label4.Text = "Datum der Ausgabe"
        '
        'ckUebernahme
        '
        Me.ckUebernahme.AutoSize = True
        Me.ckUebernahme.Checked = True
        Me.ckUebernahme.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TableLayoutPanel1.SetColumnSpan(Me.ckUebernahme, 2)
        Me.ckUebernahme.Location = New System.Drawing.Point(3, 208)
        Me.ckUebernahme.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.ckUebernahme.Name = "ckUebernahme"
        Me.ckUebernahme.Size = New System.Drawing.Size(195, 17)
        Me.ckUebernahme.TabIndex = 228
        Me.ckUebernahme.Text = "Übernahmebestätigung ausdrucken"
        Me.ckUebernahme.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 173)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 230
        Me.Label5.Text = "Ausgegeben von"
        '
        'lbAusgegebenVon
        '
        Me.lbAusgegebenVon.AutoSize = True
        Me.lbAusgegebenVon.Location = New System.Drawing.Point(173, 173)
        Me.lbAusgegebenVon.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.lbAusgegebenVon.Name = "lbAusgegebenVon"
        Me.lbAusgegebenVon.Size = New System.Drawing.Size(39, 13)
        Me.lbAusgegebenVon.TabIndex = 231
        Me.lbAusgegebenVon.Text = "Label6"
        '
        'tbName
        '
        Me.tbName.Location = New System.Drawing.Point(173, 68)
        Me.tbName.Multiline = True
        Me.tbName.Name = "tbName"
        Me.tbName.ReadOnly = True
        Me.tbName.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbName.Size = New System.Drawing.Size(270, 34)
        Me.tbName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 135)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(153, 26)
        Me.Label1.TabIndex = 230
        Me.Label1.Text = "Wie oft den Schlüssel an die ausgewählte Person ausgeben"
        '
        'tbAnzahl
        '
        Me.tbAnzahl.Location = New System.Drawing.Point(173, 133)
        Me.tbAnzahl.Name = "tbAnzahl"
        Me.tbAnzahl.Size = New System.Drawing.Size(55, 20)
        Me.tbAnzahl.TabIndex = 238
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel4, 3)
        Me.Panel4.Location = New System.Drawing.Point(3, 401)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(489, 3)
        Me.Panel4.TabIndex = 229
        '
        'chkUnterschluessel
        '
        Me.chkUnterschluessel.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkUnterschluessel, 2)
        Me.chkUnterschluessel.Location = New System.Drawing.Point(3, 256)
        Me.chkUnterschluessel.Name = "chkUnterschluessel"
        Me.chkUnterschluessel.Size = New System.Drawing.Size(180, 17)
        Me.chkUnterschluessel.TabIndex = 239
        Me.chkUnterschluessel.Text = "Unterschlüsselnummer vergeben"
        Me.chkUnterschluessel.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 110)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 1)
        Me.Label7.TabIndex = 242
        Me.Label7.Text = "Firma"
        '
        'cmdObjManInt
        '
        Me.cmdObjManInt.AutoSize = True
        Me.cmdObjManInt.BackgroundImage = CType(resources.GetObject("cmdObjManInt.BackgroundImage"), System.Drawing.Image)
        Me.cmdObjManInt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdObjManInt.FlatAppearance.BorderSize = 0
        Me.cmdObjManInt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdObjManInt.ImageKey = "(Keine)"
        Me.cmdObjManInt.Location = New System.Drawing.Point(449, 68)
        Me.cmdObjManInt.MinimumSize = New System.Drawing.Size(21, 18)
        Me.cmdObjManInt.Name = "cmdObjManInt"
        Me.cmdObjManInt.Size = New System.Drawing.Size(21, 18)
        Me.cmdObjManInt.TabIndex = 220
        Me.cmdObjManInt.UseVisualStyleBackColor = True
        '
        'chkReservierung
        '
        Me.chkReservierung.AutoSize = True
        Me.chkReservierung.Location = New System.Drawing.Point(3, 281)
        Me.chkReservierung.Name = "chkReservierung"
        Me.chkReservierung.Size = New System.Drawing.Size(89, 17)
        Me.chkReservierung.TabIndex = 247
        Me.chkReservierung.Text = "Reservierung"
        Me.chkReservierung.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 333)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(131, 13)
        Me.Label6.TabIndex = 240
        Me.Label6.Text = "Anmerkung für Zuweisung"
        '
        'tbAnmerkung
        '
        Me.tbAnmerkung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbAnmerkung.Location = New System.Drawing.Point(173, 331)
        Me.tbAnmerkung.MaxLength = 250
        Me.tbAnmerkung.Multiline = True
        Me.tbAnmerkung.Name = "tbAnmerkung"
        Me.tbAnmerkung.Size = New System.Drawing.Size(270, 39)
        Me.tbAnmerkung.TabIndex = 241
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 308)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(148, 13)
        Me.Label8.TabIndex = 240
        Me.Label8.Text = "Erinnerungdatum / Rückgabe"
        '
        'FlowLayoutPanel2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel2, 2)
        Me.FlowLayoutPanel2.Controls.Add(Me.dtpErinnerung)
        Me.FlowLayoutPanel2.Controls.Add(Me.NudHour)
        Me.FlowLayoutPanel2.Controls.Add(Me.NudMin)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(170, 303)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(325, 25)
        Me.FlowLayoutPanel2.TabIndex = 248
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
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 376)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 19)
        Me.Label9.TabIndex = 250
        Me.Label9.Text = "Zu erinnernde Person"
        '
        'tbErinnerungsPerson
        '
        Me.tbErinnerungsPerson.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbErinnerungsPerson.Location = New System.Drawing.Point(173, 376)
        Me.tbErinnerungsPerson.Name = "tbErinnerungsPerson"
        Me.tbErinnerungsPerson.Size = New System.Drawing.Size(270, 20)
        Me.tbErinnerungsPerson.TabIndex = 251
        '
        'cmdErinnerungsPerson
        '
        Me.cmdErinnerungsPerson.AutoSize = True
        Me.cmdErinnerungsPerson.BackgroundImage = CType(resources.GetObject("cmdErinnerungsPerson.BackgroundImage"), System.Drawing.Image)
        Me.cmdErinnerungsPerson.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdErinnerungsPerson.FlatAppearance.BorderSize = 0
        Me.cmdErinnerungsPerson.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdErinnerungsPerson.ImageKey = "(Keine)"
        Me.cmdErinnerungsPerson.Location = New System.Drawing.Point(449, 376)
        Me.cmdErinnerungsPerson.MinimumSize = New System.Drawing.Size(21, 18)
        Me.cmdErinnerungsPerson.Name = "cmdErinnerungsPerson"
        Me.cmdErinnerungsPerson.Size = New System.Drawing.Size(21, 18)
        Me.cmdErinnerungsPerson.TabIndex = 252
        Me.cmdErinnerungsPerson.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 2)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdExit)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdSave)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdSaveAndSigne)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(170, 466)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(325, 33)
        Me.FlowLayoutPanel1.TabIndex = 224
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.Location = New System.Drawing.Point(230, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(92, 23)
        Me.cmdExit.TabIndex = 223
        Me.cmdExit.Text = "Abbrechen"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Location = New System.Drawing.Point(132, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(92, 23)
        Me.cmdSave.TabIndex = 221
        Me.cmdSave.Text = "Ausgeben"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdSaveAndSigne
        '
        Me.cmdSaveAndSigne.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveAndSigne.Location = New System.Drawing.Point(6, 3)
        Me.cmdSaveAndSigne.Name = "cmdSaveAndSigne"
        Me.cmdSaveAndSigne.Size = New System.Drawing.Size(120, 23)
        Me.cmdSaveAndSigne.TabIndex = 224
        Me.cmdSaveAndSigne.Text = "Ausgeb. & Signieren"
        Me.cmdSaveAndSigne.UseMnemonic = False
        Me.cmdSaveAndSigne.UseVisualStyleBackColor = True
        Me.cmdSaveAndSigne.Visible = False
        '
        'SMSchluesselPerson
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "SMSchluesselPerson"
        Me.Size = New System.Drawing.Size(495, 499)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.tbAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        CType(Me.NudHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmdObjManInt As Button
    Friend WithEvents tbName As TextBox
    Friend WithEvents cmdSave As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label10 As Label
    Friend WithEvents cmdExit As Button
    Friend WithEvents lbPerson As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents ckUebernahme As CheckBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents lbAusgegebenVon As Label
    Friend WithEvents cmdHelp As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents tbAnzahl As NumericUpDown
    Friend WithEvents chkUnterschluessel As CheckBox
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents Label6 As Label
    Friend WithEvents tbAnmerkung As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents tbFirma As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkReservierung As CheckBox
    Friend WithEvents Label8 As Label
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents dtpErinnerung As DateTimePicker
    Friend WithEvents NudHour As NumericUpDown
    Friend WithEvents NudMin As NumericUpDown
    Friend WithEvents ckShowZuweisungBericht As CheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents tbErinnerungsPerson As TextBox
    Friend WithEvents cmdErinnerungsPerson As Button
    Friend WithEvents cmdSaveAndSigne As Button
End Class
