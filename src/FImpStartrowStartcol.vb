' Dialog that gathers the sheet layout for a free-form lock-system import: the row where cylinder
' data starts, the columns holding cylinder fields, the column where keys start and the rows
' holding key fields. The lock-system identifier passed to the constructor picks a set of preset
' values when the form loads. The chosen values stay in the form's controls, and the two buttons
' close the dialog with OK or Abort.
Imports TORTERIO.XMLStructure

Public Class FImpStartrowStartcol

    Private m_schliessanlage As String = ""
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource

#Region "Contructors"

    ''' <summary>
    ''' Stores the lock-system identifier that Load later reads; InitializeComponent runs first so
    ''' the controls exist before Load fills them.
    ''' </summary>
    Public Sub New(ByVal ds As TORTERIODataSource, ByVal schliessanalge As String)
        Me.InitializeComponent()
        Me.m_ds = ds
        Me.m_schliessanlage = schliessanalge
    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Sets the heading and tooltips, then applies presets: column fields get letters, row fields
    ''' get numbers.
    ''' </summary>
    Private Sub FImpStartrowStartcol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.lbueberschrift.Text = "Schließanlageimport für einen Freien Import"
            Me.ToolTip1.SetToolTip(Me.lbStartzeileZylinder, "Ab welcher Zeile soll der Import beginnnen(Zylinder)?")
            Me.ToolTip1.SetToolTip(Me.lbZylinderanzahl, "In welcher Spalte steht die Zylinderanzahl?")
            Me.ToolTip1.SetToolTip(Me.lbZylinderbezeichnung, "In welcher Spalte steht die Zylinderbezeichnung?")
            Me.ToolTip1.SetToolTip(Me.lbZylindertyp, "In welcher Spalte steht der Zylindertyp?")
            Me.ToolTip1.SetToolTip(Me.lbZylindernr, "In welcher Spalte steht die Zylindernummer?")
            Me.ToolTip1.SetToolTip(Me.lbStartspalteSchluessel, "Ab welcher Spalte soll der Import beginnnen(Schlüssel)?")
            Me.ToolTip1.SetToolTip(Me.lbSchluesselanzahl, "In welcher Zeile befindet sich die Schlüsselanzahl?")
            Me.ToolTip1.SetToolTip(Me.lbSchluesselnr, "In welcher Zeile befindet sich die Schlüsselnummer?")
            Me.ToolTip1.SetToolTip(Me.lbSchluesselname, "In welcher Zeile befindet sich der Schlüsselname?")
            ' Only an exact match of one of the three known identifiers applies presets; any other
            ' value, including an empty one, keeps the designer defaults.
            If Me.m_schliessanlage = "KABA" Then
                Me.cmbSchluessel.Text = "H"

                Me.nudZylinder.Value = 9
                Me.nudAnzahlSchluessel.Value = 4

                Me.cmbAnzahlZylinder.Text = "C"
                Me.cmbZylinderbez.Text = "B"
                Me.cmbZylindernr.Text = "C"
                Me.cmbZylindertyp.Text = "F"

                Me.nudSchluesselnr.Value = 8
                Me.nudSchluesselname.Value = 5
            ElseIf Me.m_schliessanlage = "EVVA" Then
                Me.cmbSchluessel.Text = "H"

                Me.nudZylinder.Value = 6
                Me.nudAnzahlSchluessel.Value = 3

                Me.cmbAnzahlZylinder.Text = "F"
            ElseIf Me.m_schliessanlage = "Schachmayer" Then
                Me.cmbSchluessel.Text = "H"

                Me.nudZylinder.Value = 6
                Me.nudAnzahlSchluessel.Value = 2

                Me.cmbAnzahlZylinder.Text = "E"
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub cmdWeiter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWeiter.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        ' Cancelling reports Abort, not Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

#End Region

End Class
