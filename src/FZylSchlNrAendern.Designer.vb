<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FZylSchlNrAendern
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FZylSchlNrAendern))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSA = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbZylinderVon = New System.Windows.Forms.ComboBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdAuswahlZylinder = New System.Windows.Forms.Button()
        Me.tbZylinderAuf = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbSchluesselnrVon = New System.Windows.Forms.ComboBox()
        Me.cmdAuswahlSchluessel = New System.Windows.Forms.Button()
        Me.tbSchluesselnrAuf = New System.Windows.Forms.TextBox()
        Me.cmdZylAendern = New System.Windows.Forms.Button()
        Me.cmdSchluesselAendern = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 156.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 51.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbSA, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbZylinderVon, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAuswahlZylinder, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tbZylinderAuf, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbSchluesselnrVon, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAuswahlSchluessel, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbSchluesselnrAuf, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdZylAendern, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSchluesselAendern, 2, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(452, 187)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Auswahl Schließanlage"
        '
        'cmbSA
        '
        Me.cmbSA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSA.FormattingEnabled = True
        Me.cmbSA.Location = New System.Drawing.Point(159, 3)
        Me.cmbSA.Name = "cmbSA"
        Me.cmbSA.Size = New System.Drawing.Size(238, 21)
        Me.cmbSA.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 35)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Zylindernr. von"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 65)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Zylindernr. auf"
        '
        'cmbZylinderVon
        '
        Me.cmbZylinderVon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZylinderVon.FormattingEnabled = True
        Me.cmbZylinderVon.Location = New System.Drawing.Point(159, 33)
        Me.cmbZylinderVon.Name = "cmbZylinderVon"
        Me.cmbZylinderVon.Size = New System.Drawing.Size(238, 21)
        Me.cmbZylinderVon.TabIndex = 4
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 2)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdClose)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(159, 153)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(290, 30)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'cmdClose
        '
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(209, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(78, 23)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdAuswahlZylinder
        '
        Me.cmdAuswahlZylinder.Image = CType(resources.GetObject("cmdAuswahlZylinder.Image"), System.Drawing.Image)
        Me.cmdAuswahlZylinder.Location = New System.Drawing.Point(404, 33)
        Me.cmdAuswahlZylinder.Name = "cmdAuswahlZylinder"
        Me.cmdAuswahlZylinder.Size = New System.Drawing.Size(42, 23)
        Me.cmdAuswahlZylinder.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cmdAuswahlZylinder, "Auswahl Zylinder")
        Me.cmdAuswahlZylinder.UseVisualStyleBackColor = True
        '
        'tbZylinderAuf
        '
        Me.tbZylinderAuf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbZylinderAuf.Location = New System.Drawing.Point(159, 63)
        Me.tbZylinderAuf.Name = "tbZylinderAuf"
        Me.tbZylinderAuf.Size = New System.Drawing.Size(239, 20)
        Me.tbZylinderAuf.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 95)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Schlüsselnr. von"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 125)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Schlüsselnr. auf"
        '
        'cmbSchluesselnrVon
        '
        Me.cmbSchluesselnrVon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSchluesselnrVon.FormattingEnabled = True
        Me.cmbSchluesselnrVon.Location = New System.Drawing.Point(159, 93)
        Me.cmbSchluesselnrVon.Name = "cmbSchluesselnrVon"
        Me.cmbSchluesselnrVon.Size = New System.Drawing.Size(238, 21)
        Me.cmbSchluesselnrVon.TabIndex = 4
        '
        'cmdAuswahlSchluessel
        '
        Me.cmdAuswahlSchluessel.Image = CType(resources.GetObject("cmdAuswahlSchluessel.Image"), System.Drawing.Image)
        Me.cmdAuswahlSchluessel.Location = New System.Drawing.Point(404, 93)
        Me.cmdAuswahlSchluessel.Name = "cmdAuswahlSchluessel"
        Me.cmdAuswahlSchluessel.Size = New System.Drawing.Size(42, 23)
        Me.cmdAuswahlSchluessel.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cmdAuswahlSchluessel, "Auswahl Schlüssel")
        Me.cmdAuswahlSchluessel.UseVisualStyleBackColor = True
        '
        'tbSchluesselnrAuf
        '
        Me.tbSchluesselnrAuf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSchluesselnrAuf.Location = New System.Drawing.Point(159, 123)
        Me.tbSchluesselnrAuf.Name = "tbSchluesselnrAuf"
        Me.tbSchluesselnrAuf.Size = New System.Drawing.Size(239, 20)
        Me.tbSchluesselnrAuf.TabIndex = 6
        '
        'cmdZylAendern
        '
        Me.cmdZylAendern.Image = CType(resources.GetObject("cmdZylAendern.Image"), System.Drawing.Image)
        Me.cmdZylAendern.Location = New System.Drawing.Point(404, 63)
        Me.cmdZylAendern.Name = "cmdZylAendern"
        Me.cmdZylAendern.Size = New System.Drawing.Size(42, 23)
        Me.cmdZylAendern.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cmdZylAendern, "Zylindernr. ändern")
        Me.cmdZylAendern.UseVisualStyleBackColor = True
        '
        'cmdSchluesselAendern
        '
        Me.cmdSchluesselAendern.Image = CType(resources.GetObject("cmdSchluesselAendern.Image"), System.Drawing.Image)
        Me.cmdSchluesselAendern.Location = New System.Drawing.Point(404, 123)
        Me.cmdSchluesselAendern.Name = "cmdSchluesselAendern"
        Me.cmdSchluesselAendern.Size = New System.Drawing.Size(42, 23)
        Me.cmdSchluesselAendern.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.cmdSchluesselAendern, "Schlüsselnr. ändern")
        Me.cmdSchluesselAendern.UseVisualStyleBackColor = True
        '
        'FZylSchlNrAendern
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(452, 187)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FZylSchlNrAendern"
        Me.Text = "Zylinder- Schlüsselnummer ändern"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSA As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbZylinderVon As System.Windows.Forms.ComboBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdAuswahlZylinder As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tbZylinderAuf As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbSchluesselnrVon As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAuswahlSchluessel As System.Windows.Forms.Button
    Friend WithEvents tbSchluesselnrAuf As System.Windows.Forms.TextBox
    Friend WithEvents cmdZylAendern As System.Windows.Forms.Button
    Friend WithEvents cmdSchluesselAendern As System.Windows.Forms.Button

End Class
