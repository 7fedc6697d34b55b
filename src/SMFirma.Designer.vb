<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMFirma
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMFirma))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tbFirmaName = New System.Windows.Forms.TextBox()
        Me.tbFirmaAdresse = New System.Windows.Forms.TextBox()
        Me.tbFirmaPLZ = New System.Windows.Forms.TextBox()
        Me.tbFirmaOrt = New System.Windows.Forms.TextBox()
        Me.tbFirmaTelefon = New System.Windows.Forms.TextBox()
        Me.tbFirmaFax = New System.Windows.Forms.TextBox()
        Me.tbFirmaMobil = New System.Windows.Forms.TextBox()
        Me.tbFirmaEmail = New System.Windows.Forms.TextBox()
        Me.tbAnsprech1 = New System.Windows.Forms.TextBox()
        Me.tbAnsprech2 = New System.Windows.Forms.TextBox()
        Me.tbAnsprech3 = New System.Windows.Forms.TextBox()
        Me.tbAnsprech4 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbFirmaKategorie = New System.Windows.Forms.ComboBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdEnd = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 184.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdHelp, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.Label14, 0, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFirmaName, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFirmaAdresse, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFirmaPLZ, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFirmaOrt, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFirmaTelefon, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFirmaFax, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFirmaMobil, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFirmaEmail, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnsprech1, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnsprech2, 1, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnsprech3, 1, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnsprech4, 1, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.Label15, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cbFirmaKategorie, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 6)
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
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(470, 411)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 3)
        Me.Panel2.Location = New System.Drawing.Point(3, 368)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(464, 4)
        Me.Panel2.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 5)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 19)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Firmen-Anlage"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 3)
        Me.Panel3.Location = New System.Drawing.Point(3, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(464, 4)
        Me.Panel3.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 70)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 95)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Adresse"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 120)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "PLZ"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 145)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Ort"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 170)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Telefon"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 195)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Fax"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 220)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Mobil-Tel"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 245)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "email"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 270)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(97, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "1. Ansprechpartner"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 295)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(97, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "2. Ansprechpartner"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 320)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(97, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "3. Ansprechpartner"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 345)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(97, 13)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "4. Ansprechpartner"
        '
        'tbFirmaName
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFirmaName, 2)
        Me.hlp.SetHelpKeyword(Me.tbFirmaName, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbFirmaName, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbFirmaName.Location = New System.Drawing.Point(153, 68)
        Me.tbFirmaName.MaxLength = 30
        Me.tbFirmaName.Name = "tbFirmaName"
        Me.hlp.SetShowHelp(Me.tbFirmaName, True)
        Me.tbFirmaName.Size = New System.Drawing.Size(308, 20)
        Me.tbFirmaName.TabIndex = 26
        '
        'tbFirmaAdresse
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFirmaAdresse, 2)
        Me.hlp.SetHelpKeyword(Me.tbFirmaAdresse, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbFirmaAdresse, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbFirmaAdresse.Location = New System.Drawing.Point(153, 93)
        Me.tbFirmaAdresse.MaxLength = 50
        Me.tbFirmaAdresse.Name = "tbFirmaAdresse"
        Me.hlp.SetShowHelp(Me.tbFirmaAdresse, True)
        Me.tbFirmaAdresse.Size = New System.Drawing.Size(308, 20)
        Me.tbFirmaAdresse.TabIndex = 27
        '
        'tbFirmaPLZ
        '
        Me.hlp.SetHelpKeyword(Me.tbFirmaPLZ, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbFirmaPLZ, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbFirmaPLZ.Location = New System.Drawing.Point(153, 118)
        Me.tbFirmaPLZ.MaxLength = 10
        Me.tbFirmaPLZ.Name = "tbFirmaPLZ"
        Me.hlp.SetShowHelp(Me.tbFirmaPLZ, True)
        Me.tbFirmaPLZ.Size = New System.Drawing.Size(100, 20)
        Me.tbFirmaPLZ.TabIndex = 28
        '
        'tbFirmaOrt
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFirmaOrt, 2)
        Me.hlp.SetHelpKeyword(Me.tbFirmaOrt, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbFirmaOrt, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbFirmaOrt.Location = New System.Drawing.Point(153, 143)
        Me.tbFirmaOrt.MaxLength = 30
        Me.tbFirmaOrt.Name = "tbFirmaOrt"
        Me.hlp.SetShowHelp(Me.tbFirmaOrt, True)
        Me.tbFirmaOrt.Size = New System.Drawing.Size(308, 20)
        Me.tbFirmaOrt.TabIndex = 29
        '
        'tbFirmaTelefon
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFirmaTelefon, 2)
        Me.hlp.SetHelpKeyword(Me.tbFirmaTelefon, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbFirmaTelefon, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbFirmaTelefon.Location = New System.Drawing.Point(153, 168)
        Me.tbFirmaTelefon.MaxLength = 50
        Me.tbFirmaTelefon.Name = "tbFirmaTelefon"
        Me.hlp.SetShowHelp(Me.tbFirmaTelefon, True)
        Me.tbFirmaTelefon.Size = New System.Drawing.Size(308, 20)
        Me.tbFirmaTelefon.TabIndex = 31
        '
        'tbFirmaFax
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFirmaFax, 2)
        Me.hlp.SetHelpKeyword(Me.tbFirmaFax, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbFirmaFax, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbFirmaFax.Location = New System.Drawing.Point(153, 193)
        Me.tbFirmaFax.MaxLength = 50
        Me.tbFirmaFax.Name = "tbFirmaFax"
        Me.hlp.SetShowHelp(Me.tbFirmaFax, True)
        Me.tbFirmaFax.Size = New System.Drawing.Size(153, 20)
        Me.tbFirmaFax.TabIndex = 30
        '
        'tbFirmaMobil
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFirmaMobil, 2)
        Me.hlp.SetHelpKeyword(Me.tbFirmaMobil, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbFirmaMobil, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbFirmaMobil.Location = New System.Drawing.Point(153, 218)
        Me.tbFirmaMobil.MaxLength = 50
        Me.tbFirmaMobil.Name = "tbFirmaMobil"
        Me.hlp.SetShowHelp(Me.tbFirmaMobil, True)
        Me.tbFirmaMobil.Size = New System.Drawing.Size(153, 20)
        Me.tbFirmaMobil.TabIndex = 32
        '
        'tbFirmaEmail
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFirmaEmail, 2)
        Me.hlp.SetHelpKeyword(Me.tbFirmaEmail, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbFirmaEmail, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbFirmaEmail.Location = New System.Drawing.Point(153, 243)
        Me.tbFirmaEmail.MaxLength = 100
        Me.tbFirmaEmail.Name = "tbFirmaEmail"
        Me.hlp.SetShowHelp(Me.tbFirmaEmail, True)
        Me.tbFirmaEmail.Size = New System.Drawing.Size(308, 20)
        Me.tbFirmaEmail.TabIndex = 33
        '
        'tbAnsprech1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbAnsprech1, 2)
        Me.hlp.SetHelpKeyword(Me.tbAnsprech1, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbAnsprech1, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbAnsprech1.Location = New System.Drawing.Point(153, 268)
        Me.tbAnsprech1.MaxLength = 50
        Me.tbAnsprech1.Name = "tbAnsprech1"
        Me.hlp.SetShowHelp(Me.tbAnsprech1, True)
        Me.tbAnsprech1.Size = New System.Drawing.Size(308, 20)
        Me.tbAnsprech1.TabIndex = 34
        '
        'tbAnsprech2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbAnsprech2, 2)
        Me.hlp.SetHelpKeyword(Me.tbAnsprech2, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbAnsprech2, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbAnsprech2.Location = New System.Drawing.Point(153, 293)
        Me.tbAnsprech2.MaxLength = 50
        Me.tbAnsprech2.Name = "tbAnsprech2"
        Me.hlp.SetShowHelp(Me.tbAnsprech2, True)
        Me.tbAnsprech2.Size = New System.Drawing.Size(308, 20)
        Me.tbAnsprech2.TabIndex = 35
        '
        'tbAnsprech3
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbAnsprech3, 2)
        Me.hlp.SetHelpKeyword(Me.tbAnsprech3, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbAnsprech3, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbAnsprech3.Location = New System.Drawing.Point(153, 318)
        Me.tbAnsprech3.MaxLength = 50
        Me.tbAnsprech3.Name = "tbAnsprech3"
        Me.hlp.SetShowHelp(Me.tbAnsprech3, True)
        Me.tbAnsprech3.Size = New System.Drawing.Size(308, 20)
        Me.tbAnsprech3.TabIndex = 36
        '
        'tbAnsprech4
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbAnsprech4, 2)
        Me.hlp.SetHelpKeyword(Me.tbAnsprech4, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.tbAnsprech4, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbAnsprech4.Location = New System.Drawing.Point(153, 343)
        Me.tbAnsprech4.MaxLength = 50
        Me.tbAnsprech4.Name = "tbAnsprech4"
        Me.hlp.SetShowHelp(Me.tbAnsprech4, True)
        Me.tbAnsprech4.Size = New System.Drawing.Size(308, 20)
        Me.tbAnsprech4.TabIndex = 37
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 45)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 13)
        Me.Label15.TabIndex = 24
        Me.Label15.Text = "Kategorie"
        '
        'cbFirmaKategorie
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbFirmaKategorie, 2)
        Me.cbFirmaKategorie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFirmaKategorie.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbFirmaKategorie, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeyHe" & _
        "rsteller")
        Me.hlp.SetHelpNavigator(Me.cbFirmaKategorie, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbFirmaKategorie.Location = New System.Drawing.Point(153, 43)
        Me.cbFirmaKategorie.Name = "cbFirmaKategorie"
        Me.hlp.SetShowHelp(Me.cbFirmaKategorie, True)
        Me.cbFirmaKategorie.Size = New System.Drawing.Size(153, 21)
        Me.cbFirmaKategorie.TabIndex = 38
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdSave.Location = New System.Drawing.Point(28, 420)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 40
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        Me.cmdSave.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdEnd, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdExit, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(273, 420)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(200, 35)
        Me.TableLayoutPanel2.TabIndex = 42
        '
        'cmdEnd
        '
        Me.cmdEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEnd.Location = New System.Drawing.Point(5, 3)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(92, 23)
        Me.cmdEnd.TabIndex = 39
        Me.cmdEnd.Text = "Ok"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(103, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(74, 23)
        Me.cmdExit.TabIndex = 41
        Me.cmdExit.Text = "Abbrechen"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(436, 3)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(31, 23)
        Me.cmdHelp.TabIndex = 234
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'SMFirma
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.cmdSave)
        Me.Name = "SMFirma"
        Me.Size = New System.Drawing.Size(473, 452)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbFirmaName As System.Windows.Forms.TextBox
    Friend WithEvents tbFirmaAdresse As System.Windows.Forms.TextBox
    Friend WithEvents tbFirmaPLZ As System.Windows.Forms.TextBox
    Friend WithEvents tbFirmaOrt As System.Windows.Forms.TextBox
    Friend WithEvents tbFirmaTelefon As System.Windows.Forms.TextBox
    Friend WithEvents tbFirmaFax As System.Windows.Forms.TextBox
    Friend WithEvents tbFirmaMobil As System.Windows.Forms.TextBox
    Friend WithEvents tbFirmaEmail As System.Windows.Forms.TextBox
    Friend WithEvents tbAnsprech1 As System.Windows.Forms.TextBox
    Friend WithEvents tbAnsprech2 As System.Windows.Forms.TextBox
    Friend WithEvents tbAnsprech3 As System.Windows.Forms.TextBox
    Friend WithEvents tbAnsprech4 As System.Windows.Forms.TextBox
    Friend WithEvents cbFirmaKategorie As System.Windows.Forms.ComboBox
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider

End Class
