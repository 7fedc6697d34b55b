' Declares the designer half of a Windows Forms dialog whose controls mostly come in groups of a
' link label, a text box and a button, one group per import or export path, next to a combo box, a
' checked list box and two check boxes. Dispose releases the designer's component container before
' handing off to the base form. The three private fields at the end hold a data source, an integer
' id and an untyped object.
Imports TORTERIO.XMLStructure

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form still releases its handle and child controls
        ' even if disposing the container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components stays Nothing if the designer added no non-control
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these fields, and assigning a
    ''' different control instance moves the handlers to it.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents llexport As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents tbImport As System.Windows.Forms.TextBox
    Friend WithEvents tbExport As System.Windows.Forms.TextBox
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents llbKabaImport As System.Windows.Forms.LinkLabel
    Friend WithEvents tbKabaImport As System.Windows.Forms.TextBox
    Friend WithEvents cmdKabaImport As System.Windows.Forms.Button
    Friend WithEvents llbEvvaImport As System.Windows.Forms.LinkLabel
    Friend WithEvents tbEVVAImport As System.Windows.Forms.TextBox
    Friend WithEvents cmdEVVAImport As System.Windows.Forms.Button
    Friend WithEvents lbExcelsheet As System.Windows.Forms.Label
    Friend WithEvents lbExcelImport As System.Windows.Forms.Label
    Friend WithEvents cbExcelImport As System.Windows.Forms.ComboBox
    Friend WithEvents lbSchachmayer As System.Windows.Forms.LinkLabel
    Friend WithEvents tbSchachmayer As System.Windows.Forms.TextBox
    Friend WithEvents cmdSchachmayer As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblEVVASonder As Windows.Forms.LinkLabel
    Friend WithEvents tbEvvSonder As Windows.Forms.TextBox
    Friend WithEvents cmdEVVASonder As Windows.Forms.Button
    Friend WithEvents lbFreierImport As Windows.Forms.LinkLabel
    Friend WithEvents tbFreierImport As Windows.Forms.TextBox
    Friend WithEvents cmdFreierImport As Windows.Forms.Button
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkDoppelteZylinder As System.Windows.Forms.CheckBox
    Friend WithEvents FlowLayoutPanel1 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkDeleteDaten As Windows.Forms.CheckBox

    Private m_ds As TORTERIODataSource

    Private m_HerstellerId As Integer

    ''' <summary>
    ''' Declared As Object, so member calls on it are resolved late at run time and a wrong member
    ''' name fails only when that call executes.
    ''' </summary>
    Private Exl As Object

End Class
