<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MsgBoxJaAlleNeinKeine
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
        Me.lbausgabetext = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdJa = New System.Windows.Forms.Button()
        Me.cmdAlle = New System.Windows.Forms.Button()
        Me.cmdNein = New System.Windows.Forms.Button()
        Me.cmdKeine = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbausgabetext
        '
        Me.lbausgabetext.AutoSize = True
        Me.lbausgabetext.Location = New System.Drawing.Point(22, 9)
        Me.lbausgabetext.Name = "lbausgabetext"
        Me.lbausgabetext.Size = New System.Drawing.Size(0, 13)
        Me.lbausgabetext.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Wollen Sie die Anzahl auf 1 setzten?"
        '
        'cmdJa
        '
        Me.cmdJa.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.cmdJa.Location = New System.Drawing.Point(25, 72)
        Me.cmdJa.Name = "cmdJa"
        Me.cmdJa.Size = New System.Drawing.Size(75, 23)
        Me.cmdJa.TabIndex = 2
        Me.cmdJa.Text = "Ja"
        Me.cmdJa.UseVisualStyleBackColor = True
        '
        'cmdAlle
        '
        Me.cmdAlle.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdAlle.Location = New System.Drawing.Point(106, 72)
        Me.cmdAlle.Name = "cmdAlle"
        Me.cmdAlle.Size = New System.Drawing.Size(75, 23)
        Me.cmdAlle.TabIndex = 3
        Me.cmdAlle.Text = "Ja Alle"
        Me.cmdAlle.UseVisualStyleBackColor = True
        '
        'cmdNein
        '
        Me.cmdNein.DialogResult = System.Windows.Forms.DialogResult.No
        Me.cmdNein.Location = New System.Drawing.Point(187, 72)
        Me.cmdNein.Name = "cmdNein"
        Me.cmdNein.Size = New System.Drawing.Size(75, 23)
        Me.cmdNein.TabIndex = 4
        Me.cmdNein.Text = "Nein"
        Me.cmdNein.UseVisualStyleBackColor = True
        '
        'cmdKeine
        '
        Me.cmdKeine.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.cmdKeine.Location = New System.Drawing.Point(268, 72)
        Me.cmdKeine.Name = "cmdKeine"
        Me.cmdKeine.Size = New System.Drawing.Size(75, 23)
        Me.cmdKeine.TabIndex = 5
        Me.cmdKeine.Text = "Nein Keine"
        Me.cmdKeine.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.cmdExit.Location = New System.Drawing.Point(349, 71)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 6
        Me.cmdExit.Text = "Abbrechen"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'MsgBoxJaAlleNeinKeine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 106)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdKeine)
        Me.Controls.Add(Me.cmdNein)
        Me.Controls.Add(Me.cmdAlle)
        Me.Controls.Add(Me.cmdJa)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbausgabetext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MsgBoxJaAlleNeinKeine"
        Me.Text = "MsgBoxJaAlleNeinKeine"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbausgabetext As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdJa As System.Windows.Forms.Button
    Friend WithEvents cmdAlle As System.Windows.Forms.Button
    Friend WithEvents cmdNein As System.Windows.Forms.Button
    Friend WithEvents cmdKeine As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
End Class
