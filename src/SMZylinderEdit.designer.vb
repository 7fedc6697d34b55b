<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMZylinderEdit
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMZylinderEdit))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbAnlage = New System.Windows.Forms.ComboBox()
        Me.tbZylinderNr = New System.Windows.Forms.TextBox()
        Me.tbZylinderName = New System.Windows.Forms.TextBox()
        Me.cbHersteller = New System.Windows.Forms.ComboBox()
        Me.cbZylinderSystem = New System.Windows.Forms.ComboBox()
        Me.cbZylinderArt = New System.Windows.Forms.ComboBox()
        Me.cbZylinderFarbe = New System.Windows.Forms.ComboBox()
        Me.cbZylinderLaenge = New System.Windows.Forms.ComboBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pbZylLaenge = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pbZylSystem = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pbZylArt = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pbZylFarbe = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdEnd = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbAnmerkung = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbZylinderAnzahl = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbStandort = New System.Windows.Forms.Label()
        Me.tbStandort = New System.Windows.Forms.TextBox()
        Me.tbEinbauort = New System.Windows.Forms.TextBox()
        Me.tbZylinderDetails = New System.Windows.Forms.TextBox()
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.pbZylLaenge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.pbZylSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel3.SuspendLayout()
        CType(Me.pbZylArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel4.SuspendLayout()
        CType(Me.pbZylFarbe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.68914!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 51.31086!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 233.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 77.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.cbAnlage, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.tbZylinderNr, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbZylinderName, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cbHersteller, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cbZylinderSystem, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cbZylinderArt, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cbZylinderFarbe, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.cbZylinderLaenge, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdHelp, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 3, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 3, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel3, 3, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel4, 3, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSave, 0, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 2, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnmerkung, 1, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.tbZylinderAnzahl, 1, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.lbStandort, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.tbStandort, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.tbEinbauort, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.tbZylinderDetails, 1, 12)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 17
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(534, 457)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 5)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 19)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Zylinder"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 4)
        Me.Panel2.Location = New System.Drawing.Point(3, 33)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(528, 4)
        Me.Panel2.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 45)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "für Anlage"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 70)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Zylinder-Nr"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 95)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Zylinder-Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 120)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Hersteller"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 145)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 17)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Zylinder-Länge in mm"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 170)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Zylinder-System"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 195)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Zylinder-Art"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 220)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Zylinder-Farbe"
        '
        'cbAnlage
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbAnlage, 2)
        Me.cbAnlage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAnlage.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbAnlage, "keyzyledit")
        Me.hlp.SetHelpNavigator(Me.cbAnlage, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbAnlage.Location = New System.Drawing.Point(112, 43)
        Me.cbAnlage.Name = "cbAnlage"
        Me.hlp.SetShowHelp(Me.cbAnlage, True)
        Me.cbAnlage.Size = New System.Drawing.Size(341, 21)
        Me.cbAnlage.TabIndex = 14
        '
        'tbZylinderNr
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbZylinderNr, 2)
        Me.hlp.SetHelpKeyword(Me.tbZylinderNr, "keyzyledit")
        Me.hlp.SetHelpNavigator(Me.tbZylinderNr, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbZylinderNr.Location = New System.Drawing.Point(112, 68)
        Me.tbZylinderNr.MaxLength = 50
        Me.tbZylinderNr.Name = "tbZylinderNr"
        Me.hlp.SetShowHelp(Me.tbZylinderNr, True)
        Me.tbZylinderNr.Size = New System.Drawing.Size(341, 20)
        Me.tbZylinderNr.TabIndex = 15
        '
        'tbZylinderName
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbZylinderName, 2)
        Me.hlp.SetHelpKeyword(Me.tbZylinderName, "keyzyledit")
        Me.hlp.SetHelpNavigator(Me.tbZylinderName, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbZylinderName.Location = New System.Drawing.Point(112, 93)
        Me.tbZylinderName.MaxLength = 50
        Me.tbZylinderName.Name = "tbZylinderName"
        Me.hlp.SetShowHelp(Me.tbZylinderName, True)
        Me.tbZylinderName.Size = New System.Drawing.Size(341, 20)
        Me.tbZylinderName.TabIndex = 16
        '
        'cbHersteller
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbHersteller, 2)
        Me.cbHersteller.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHersteller.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbHersteller, "keyzyledit")
        Me.hlp.SetHelpNavigator(Me.cbHersteller, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbHersteller.Location = New System.Drawing.Point(112, 118)
        Me.cbHersteller.Name = "cbHersteller"
        Me.hlp.SetShowHelp(Me.cbHersteller, True)
        Me.cbHersteller.Size = New System.Drawing.Size(341, 21)
        Me.cbHersteller.TabIndex = 17
        '
        'cbZylinderSystem
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbZylinderSystem, 2)
        Me.cbZylinderSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbZylinderSystem.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbZylinderSystem, "keyzyledit")
        Me.hlp.SetHelpNavigator(Me.cbZylinderSystem, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbZylinderSystem.Location = New System.Drawing.Point(112, 168)
        Me.cbZylinderSystem.Name = "cbZylinderSystem"
        Me.hlp.SetShowHelp(Me.cbZylinderSystem, True)
        Me.cbZylinderSystem.Size = New System.Drawing.Size(341, 21)
        Me.cbZylinderSystem.TabIndex = 19
        '
        'cbZylinderArt
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbZylinderArt, 2)
        Me.cbZylinderArt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbZylinderArt.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbZylinderArt, "keyzyledit")
        Me.hlp.SetHelpNavigator(Me.cbZylinderArt, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbZylinderArt.Location = New System.Drawing.Point(112, 193)
        Me.cbZylinderArt.Name = "cbZylinderArt"
        Me.hlp.SetShowHelp(Me.cbZylinderArt, True)
        Me.cbZylinderArt.Size = New System.Drawing.Size(341, 21)
        Me.cbZylinderArt.TabIndex = 20
        '
        'cbZylinderFarbe
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbZylinderFarbe, 2)
        Me.cbZylinderFarbe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbZylinderFarbe.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbZylinderFarbe, "keyzyledit")
        Me.hlp.SetHelpNavigator(Me.cbZylinderFarbe, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbZylinderFarbe.Location = New System.Drawing.Point(112, 218)
        Me.cbZylinderFarbe.Name = "cbZylinderFarbe"
        Me.hlp.SetShowHelp(Me.cbZylinderFarbe, True)
        Me.cbZylinderFarbe.Size = New System.Drawing.Size(341, 21)
        Me.cbZylinderFarbe.TabIndex = 21
        '
        'cbZylinderLaenge
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbZylinderLaenge, 2)
        Me.cbZylinderLaenge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbZylinderLaenge.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbZylinderLaenge, "keyzyledit")
        Me.hlp.SetHelpNavigator(Me.cbZylinderLaenge, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbZylinderLaenge.Location = New System.Drawing.Point(112, 143)
        Me.cbZylinderLaenge.Name = "cbZylinderLaenge"
        Me.hlp.SetShowHelp(Me.cbZylinderLaenge, True)
        Me.cbZylinderLaenge.Size = New System.Drawing.Size(341, 21)
        Me.cbZylinderLaenge.TabIndex = 26
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(500, 3)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(31, 23)
        Me.cmdHelp.TabIndex = 32
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.pbZylLaenge)
        Me.FlowLayoutPanel1.Controls.Add(Me.PictureBox2)
        Me.FlowLayoutPanel1.Controls.Add(Me.PictureBox1)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(456, 140)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(71, 25)
        Me.FlowLayoutPanel1.TabIndex = 36
        '
        'pbZylLaenge
        '
        Me.pbZylLaenge.Image = CType(resources.GetObject("pbZylLaenge.Image"), System.Drawing.Image)
        Me.pbZylLaenge.Location = New System.Drawing.Point(3, 5)
        Me.pbZylLaenge.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.pbZylLaenge.Name = "pbZylLaenge"
        Me.pbZylLaenge.Size = New System.Drawing.Size(23, 17)
        Me.pbZylLaenge.TabIndex = 31
        Me.pbZylLaenge.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(32, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox2.TabIndex = 32
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 30)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(33, 21)
        Me.PictureBox1.TabIndex = 32
        Me.PictureBox1.TabStop = False
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.pbZylSystem)
        Me.FlowLayoutPanel2.Controls.Add(Me.PictureBox3)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(456, 165)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(71, 25)
        Me.FlowLayoutPanel2.TabIndex = 37
        '
        'pbZylSystem
        '
        Me.pbZylSystem.Image = CType(resources.GetObject("pbZylSystem.Image"), System.Drawing.Image)
        Me.pbZylSystem.Location = New System.Drawing.Point(3, 5)
        Me.pbZylSystem.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.pbZylSystem.Name = "pbZylSystem"
        Me.pbZylSystem.Size = New System.Drawing.Size(23, 17)
        Me.pbZylSystem.TabIndex = 30
        Me.pbZylSystem.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(32, 3)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox3.TabIndex = 32
        Me.PictureBox3.TabStop = False
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.pbZylArt)
        Me.FlowLayoutPanel3.Controls.Add(Me.PictureBox4)
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(456, 190)
        Me.FlowLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(71, 25)
        Me.FlowLayoutPanel3.TabIndex = 38
        '
        'pbZylArt
        '
        Me.pbZylArt.Image = CType(resources.GetObject("pbZylArt.Image"), System.Drawing.Image)
        Me.pbZylArt.Location = New System.Drawing.Point(3, 5)
        Me.pbZylArt.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.pbZylArt.Name = "pbZylArt"
        Me.pbZylArt.Size = New System.Drawing.Size(23, 17)
        Me.pbZylArt.TabIndex = 29
        Me.pbZylArt.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(32, 3)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox4.TabIndex = 32
        Me.PictureBox4.TabStop = False
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.pbZylFarbe)
        Me.FlowLayoutPanel4.Controls.Add(Me.PictureBox5)
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(456, 215)
        Me.FlowLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(71, 25)
        Me.FlowLayoutPanel4.TabIndex = 39
        '
        'pbZylFarbe
        '
        Me.pbZylFarbe.Image = CType(resources.GetObject("pbZylFarbe.Image"), System.Drawing.Image)
        Me.pbZylFarbe.Location = New System.Drawing.Point(3, 5)
        Me.pbZylFarbe.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.pbZylFarbe.Name = "pbZylFarbe"
        Me.pbZylFarbe.Size = New System.Drawing.Size(23, 17)
        Me.pbZylFarbe.TabIndex = 28
        Me.pbZylFarbe.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(32, 3)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(22, 21)
        Me.PictureBox5.TabIndex = 32
        Me.PictureBox5.TabStop = False
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSave.Location = New System.Drawing.Point(17, 427)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        Me.cmdSave.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdExit, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdEnd, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(331, 427)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(200, 25)
        Me.TableLayoutPanel2.TabIndex = 25
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.Location = New System.Drawing.Point(105, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(92, 19)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "Abbrechen"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(3, 3)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(92, 19)
        Me.cmdEnd.TabIndex = 1
        Me.cmdEnd.Text = "Ok"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 4)
        Me.Panel1.Location = New System.Drawing.Point(3, 419)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(528, 2)
        Me.Panel1.TabIndex = 23
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 345)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Anmerkung"
        '
        'tbAnmerkung
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbAnmerkung, 2)
        Me.tbAnmerkung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbAnmerkung.Location = New System.Drawing.Point(112, 343)
        Me.tbAnmerkung.Multiline = True
        Me.tbAnmerkung.Name = "tbAnmerkung"
        Me.tbAnmerkung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbAnmerkung.Size = New System.Drawing.Size(341, 70)
        Me.tbAnmerkung.TabIndex = 33
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 320)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Anzahl"
        '
        'tbZylinderAnzahl
        '
        Me.tbZylinderAnzahl.AcceptsReturn = True
        Me.hlp.SetHelpKeyword(Me.tbZylinderAnzahl, "keyzyledit")
        Me.hlp.SetHelpNavigator(Me.tbZylinderAnzahl, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbZylinderAnzahl.Location = New System.Drawing.Point(112, 318)
        Me.tbZylinderAnzahl.MaxLength = 5
        Me.tbZylinderAnzahl.Name = "tbZylinderAnzahl"
        Me.hlp.SetShowHelp(Me.tbZylinderAnzahl, True)
        Me.tbZylinderAnzahl.Size = New System.Drawing.Size(42, 20)
        Me.tbZylinderAnzahl.TabIndex = 22
        Me.tbZylinderAnzahl.Text = "1"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 295)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 13)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "Zylinder-Details"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 270)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(52, 13)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = "Einbauort"
        '
        'lbStandort
        '
        Me.lbStandort.AutoSize = True
        Me.lbStandort.Location = New System.Drawing.Point(3, 245)
        Me.lbStandort.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.lbStandort.Name = "lbStandort"
        Me.lbStandort.Size = New System.Drawing.Size(47, 13)
        Me.lbStandort.TabIndex = 42
        Me.lbStandort.Text = "Standort"
        '
        'tbStandort
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbStandort, 2)
        Me.tbStandort.Location = New System.Drawing.Point(112, 243)
        Me.tbStandort.MaxLength = 200
        Me.tbStandort.Name = "tbStandort"
        Me.tbStandort.Size = New System.Drawing.Size(341, 20)
        Me.tbStandort.TabIndex = 43
        '
        'tbEinbauort
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbEinbauort, 2)
        Me.tbEinbauort.Location = New System.Drawing.Point(112, 268)
        Me.tbEinbauort.MaxLength = 200
        Me.tbEinbauort.Name = "tbEinbauort"
        Me.tbEinbauort.Size = New System.Drawing.Size(341, 20)
        Me.tbEinbauort.TabIndex = 44
        '
        'tbZylinderDetails
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbZylinderDetails, 2)
        Me.tbZylinderDetails.Location = New System.Drawing.Point(112, 293)
        Me.tbZylinderDetails.Name = "tbZylinderDetails"
        Me.tbZylinderDetails.Size = New System.Drawing.Size(341, 20)
        Me.tbZylinderDetails.TabIndex = 45
        '
        'SMZylinderEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "SMZylinderEdit"
        Me.Size = New System.Drawing.Size(534, 457)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        CType(Me.pbZylLaenge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        CType(Me.pbZylSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        CType(Me.pbZylArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        CType(Me.pbZylFarbe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbAnlage As System.Windows.Forms.ComboBox
    Friend WithEvents tbZylinderNr As System.Windows.Forms.TextBox
    Friend WithEvents tbZylinderName As System.Windows.Forms.TextBox
    Friend WithEvents cbHersteller As System.Windows.Forms.ComboBox
    Friend WithEvents cbZylinderSystem As System.Windows.Forms.ComboBox
    Friend WithEvents cbZylinderArt As System.Windows.Forms.ComboBox
    Friend WithEvents cbZylinderFarbe As System.Windows.Forms.ComboBox
    Friend WithEvents tbZylinderAnzahl As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cbZylinderLaenge As System.Windows.Forms.ComboBox
    Friend WithEvents pbZylFarbe As System.Windows.Forms.PictureBox
    Friend WithEvents pbZylArt As System.Windows.Forms.PictureBox
    Friend WithEvents pbZylSystem As System.Windows.Forms.PictureBox
    Friend WithEvents pbZylLaenge As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents tbAnmerkung As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents hlp As TORTERIO.BLL.TORTERIOHelpProvider
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbStandort As System.Windows.Forms.Label
    Friend WithEvents tbStandort As System.Windows.Forms.TextBox
    Friend WithEvents tbEinbauort As System.Windows.Forms.TextBox
    Friend WithEvents tbZylinderDetails As System.Windows.Forms.TextBox
End Class
