<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMAnalgeEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMAnalgeEdit))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbObjekt = New System.Windows.Forms.ComboBox
        Me.cbHersteller = New System.Windows.Forms.ComboBox
        Me.cbLieferant = New System.Windows.Forms.ComboBox
        Me.tbAnlageNr = New System.Windows.Forms.TextBox
        Me.tbName = New System.Windows.Forms.TextBox
        Me.tbSausgabe = New System.Windows.Forms.TextBox
        Me.tbSrueckgabe = New System.Windows.Forms.TextBox
        Me.tbSverlust = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbLiegenschaft = New System.Windows.Forms.ComboBox
        Me.cbObjekttyp = New System.Windows.Forms.ComboBox
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.tbVerantwortlicher = New System.Windows.Forms.TextBox
        Me.PersSelector = New System.Windows.Forms.Button
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoSize = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(558, 577)
        Me.Panel1.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cmdSave)
        Me.Panel4.Controls.Add(Me.cmdEnd)
        Me.Panel4.Controls.Add(Me.cmdExit)
        Me.Panel4.Location = New System.Drawing.Point(240, 547)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(315, 28)
        Me.Panel4.TabIndex = 8
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Location = New System.Drawing.Point(121, 2)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(92, 23)
        Me.cmdSave.TabIndex = 5
        Me.cmdSave.Text = "OK"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdEnd
        '
        Me.cmdEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEnd.Location = New System.Drawing.Point(20, 2)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(94, 23)
        Me.cmdEnd.TabIndex = 7
        Me.cmdEnd.Text = "Abschließen"
        Me.cmdEnd.UseVisualStyleBackColor = True
        Me.cmdEnd.Visible = False
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.Location = New System.Drawing.Point(219, 2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(92, 23)
        Me.cmdExit.TabIndex = 6
        Me.cmdExit.Text = "Abbrechen"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.61789!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.38211!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.cbObjekt, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cbHersteller, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cbLieferant, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnlageNr, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.tbName, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.tbSausgabe, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.tbSrueckgabe, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.tbSverlust, 1, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cbLiegenschaft, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cbObjekttyp, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdHelp, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 8)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 15
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(558, 543)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 93)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Objekt"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 118)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Hersteller"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 143)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 19)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Lieferant"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(209, 19)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Schließanlagen"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 2)
        Me.Panel3.Location = New System.Drawing.Point(3, 547)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(552, 4)
        Me.Panel3.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 168)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 20)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Anlage-Nr des Lieferanten"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 2)
        Me.Panel2.Location = New System.Drawing.Point(3, 32)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(552, 4)
        Me.Panel2.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 220)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 18)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Name"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 241)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(152, 103)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Text für Schlüsselausgabe"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 344)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(154, 100)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Text für Schlüsselrückgabe"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 444)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(139, 100)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Text für Schlüsselverlust"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbObjekt
        '
        Me.cbObjekt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbObjekt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbObjekt.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbObjekt, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" & _
                "dit")
        Me.hlp.SetHelpNavigator(Me.cbObjekt, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbObjekt.Location = New System.Drawing.Point(218, 93)
        Me.cbObjekt.Name = "cbObjekt"
        Me.hlp.SetShowHelp(Me.cbObjekt, True)
        Me.cbObjekt.Size = New System.Drawing.Size(337, 23)
        Me.cbObjekt.TabIndex = 10
        '
        'cbHersteller
        '
        Me.cbHersteller.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbHersteller.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHersteller.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbHersteller, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" & _
                "dit")
        Me.hlp.SetHelpNavigator(Me.cbHersteller, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbHersteller.Location = New System.Drawing.Point(218, 118)
        Me.cbHersteller.Name = "cbHersteller"
        Me.hlp.SetShowHelp(Me.cbHersteller, True)
        Me.cbHersteller.Size = New System.Drawing.Size(337, 23)
        Me.cbHersteller.TabIndex = 11
        '
        'cbLieferant
        '
        Me.cbLieferant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbLieferant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLieferant.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbLieferant, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" & _
                "dit")
        Me.hlp.SetHelpNavigator(Me.cbLieferant, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbLieferant.Location = New System.Drawing.Point(218, 143)
        Me.cbLieferant.Name = "cbLieferant"
        Me.hlp.SetShowHelp(Me.cbLieferant, True)
        Me.cbLieferant.Size = New System.Drawing.Size(337, 23)
        Me.cbLieferant.TabIndex = 12
        '
        'tbAnlageNr
        '
        Me.tbAnlageNr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.tbAnlageNr, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" & _
                "dit")
        Me.hlp.SetHelpNavigator(Me.tbAnlageNr, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbAnlageNr.Location = New System.Drawing.Point(218, 168)
        Me.tbAnlageNr.MaxLength = 50
        Me.tbAnlageNr.Name = "tbAnlageNr"
        Me.hlp.SetShowHelp(Me.tbAnlageNr, True)
        Me.tbAnlageNr.Size = New System.Drawing.Size(337, 21)
        Me.tbAnlageNr.TabIndex = 13
        '
        'tbName
        '
        Me.tbName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.tbName, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" & _
                "dit")
        Me.hlp.SetHelpNavigator(Me.tbName, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbName.Location = New System.Drawing.Point(218, 220)
        Me.tbName.MaxLength = 250
        Me.tbName.Name = "tbName"
        Me.hlp.SetShowHelp(Me.tbName, True)
        Me.tbName.Size = New System.Drawing.Size(337, 21)
        Me.tbName.TabIndex = 14
        '
        'tbSausgabe
        '
        Me.tbSausgabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.tbSausgabe, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" & _
                "dit")
        Me.hlp.SetHelpNavigator(Me.tbSausgabe, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbSausgabe.Location = New System.Drawing.Point(218, 244)
        Me.tbSausgabe.Multiline = True
        Me.tbSausgabe.Name = "tbSausgabe"
        Me.hlp.SetShowHelp(Me.tbSausgabe, True)
        Me.tbSausgabe.Size = New System.Drawing.Size(337, 94)
        Me.tbSausgabe.TabIndex = 15
        '
        'tbSrueckgabe
        '
        Me.tbSrueckgabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.tbSrueckgabe, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" & _
                "dit")
        Me.hlp.SetHelpNavigator(Me.tbSrueckgabe, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbSrueckgabe.Location = New System.Drawing.Point(218, 347)
        Me.tbSrueckgabe.Multiline = True
        Me.tbSrueckgabe.Name = "tbSrueckgabe"
        Me.hlp.SetShowHelp(Me.tbSrueckgabe, True)
        Me.tbSrueckgabe.Size = New System.Drawing.Size(337, 94)
        Me.tbSrueckgabe.TabIndex = 16
        '
        'tbSverlust
        '
        Me.tbSverlust.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.tbSverlust, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" & _
                "dit")
        Me.hlp.SetHelpNavigator(Me.tbSverlust, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbSverlust.Location = New System.Drawing.Point(218, 447)
        Me.tbSverlust.Multiline = True
        Me.tbSverlust.Name = "tbSverlust"
        Me.hlp.SetShowHelp(Me.tbSverlust, True)
        Me.tbSverlust.Size = New System.Drawing.Size(337, 94)
        Me.tbSverlust.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 68)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Liegenschaft"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 43)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 15)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Objekttyp"
        '
        'cbLiegenschaft
        '
        Me.cbLiegenschaft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbLiegenschaft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLiegenschaft.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbLiegenschaft, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" & _
                "dit")
        Me.hlp.SetHelpNavigator(Me.cbLiegenschaft, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbLiegenschaft.Location = New System.Drawing.Point(218, 68)
        Me.cbLiegenschaft.Name = "cbLiegenschaft"
        Me.hlp.SetShowHelp(Me.cbLiegenschaft, True)
        Me.cbLiegenschaft.Size = New System.Drawing.Size(337, 23)
        Me.cbLiegenschaft.TabIndex = 9
        '
        'cbObjekttyp
        '
        Me.cbObjekttyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbObjekttyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbObjekttyp.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbObjekttyp, "ms-its:hilfesystem.chm::/Schlüsselmanagement.chm::/Schlüsselmanagement.htm#KeySMe" & _
                "dit")
        Me.hlp.SetHelpNavigator(Me.cbObjekttyp, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbObjekttyp.Location = New System.Drawing.Point(218, 43)
        Me.cbObjekttyp.Name = "cbObjekttyp"
        Me.hlp.SetShowHelp(Me.cbObjekttyp, True)
        Me.cbObjekttyp.Size = New System.Drawing.Size(337, 23)
        Me.cbObjekttyp.TabIndex = 19
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(524, 3)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(31, 22)
        Me.cmdHelp.TabIndex = 30
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 194)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(94, 20)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Verantwortlicher"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbVerantwortlicher)
        Me.FlowLayoutPanel1.Controls.Add(Me.PersSelector)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(215, 191)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(343, 26)
        Me.FlowLayoutPanel1.TabIndex = 32
        '
        'tbVerantwortlicher
        '
        Me.tbVerantwortlicher.Location = New System.Drawing.Point(3, 3)
        Me.tbVerantwortlicher.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.tbVerantwortlicher.Name = "tbVerantwortlicher"
        Me.tbVerantwortlicher.Size = New System.Drawing.Size(313, 21)
        Me.tbVerantwortlicher.TabIndex = 0
        '
        'PersSelector
        '
        Me.PersSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PersSelector.Image = My.Resources.PersonSelect
        Me.PersSelector.Location = New System.Drawing.Point(317, 2)
        Me.PersSelector.Margin = New System.Windows.Forms.Padding(0, 2, 1, 1)
        Me.PersSelector.Name = "PersSelector"
        Me.PersSelector.Size = New System.Drawing.Size(24, 24)
        Me.PersSelector.TabIndex = 1
        Me.PersSelector.UseVisualStyleBackColor = True
        '
        'SMAnalgeEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.Panel1)
        Me.Name = "SMAnalgeEdit"
        Me.Size = New System.Drawing.Size(558, 577)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbLiegenschaft As System.Windows.Forms.ComboBox
    Friend WithEvents cbObjekt As System.Windows.Forms.ComboBox
    Friend WithEvents cbHersteller As System.Windows.Forms.ComboBox
    Friend WithEvents cbLieferant As System.Windows.Forms.ComboBox
    Friend WithEvents tbAnlageNr As System.Windows.Forms.TextBox
    Friend WithEvents tbName As System.Windows.Forms.TextBox
    Friend WithEvents tbSausgabe As System.Windows.Forms.TextBox
    Friend WithEvents tbSrueckgabe As System.Windows.Forms.TextBox
    Friend WithEvents tbSverlust As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbObjekttyp As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tbVerantwortlicher As System.Windows.Forms.TextBox
    Friend WithEvents PersSelector As System.Windows.Forms.Button

End Class
