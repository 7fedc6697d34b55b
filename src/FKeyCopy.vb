''' <summary>
''' A form that copies an existing key to a new key number within one installation (anlagen_id). The
''' constructor keeps the data source, the old key number and the installation id, and shows the old
''' number. On save it checks that the new number is free in that installation, inserts the key row
''' and writes history entries. If the matching boxes are ticked, it then copies the old key's
''' cylinder and person assignments to the new number, writing history for each copied row. Every
''' query and insert goes through the same m_ds.
''' </summary>
Public Class FKeyCopy

    ''' <summary>
    ''' Data source from the caller. The save handler runs all its selects, inserts and parameters
    ''' through it.
    ''' </summary>
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource
    Private m_KeyAutoidOld As String
    Private m_KeyNrOld As String
    ''' <summary>
    ''' Installation id. Every select and insert on this form is limited to it.
    ''' </summary>
    Private m_AnlagenId As Integer
     
    ''' <summary>
    ''' InitializeComponent has to run first, because it creates tbKeyAlt, which is filled at the
    ''' end.
    ''' </summary>
    Public Sub New(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource, ByVal KeyAutoidOld As String, ByVal KeyNrOld As String, ByVal AnlagenID As Integer)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        m_ds = ds
        m_KeyNrOld = KeyNrOld
        m_KeyAutoidOld = KeyAutoidOld

        m_AnlagenId = AnlagenID

        ' This text is reused in the history message for the new key.
        Me.tbKeyAlt.Text = m_KeyNrOld

    End Sub

    'Text für ein SQL-Literal maskieren
    Private Shared Function SqlText(ByVal value As Object) As String
        ' Doubles single quotes so the value can sit inside a quoted SQL literal, e.g. O'Brien
        ' becomes O''Brien. Convert.ToString turns Nothing and DBNull into an empty string.
        ' Numeric values are appended without this function.
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            'Überprüfen ob die neue Schlüsselnummer schon vorhanden ist.
            If tbKeyNrNeu.Text <> String.Empty AndAlso tbKeynameNeu.Text <> String.Empty Then
                Dim str_sql = ""
                ' The check covers only this installation, so the same number may still exist
                ' under another anlagen_id.
                str_sql = "select * from t_schlm_schluessel where schluessel_nr='" & SqlText(Me.tbKeyNrNeu.Text) & "' and anlagen_id=" & m_AnlagenId
                Dim dt_where As DataTable = m_ds.RunQuery(str_sql)
                ' Only an unused number leads to writes. Otherwise nothing is inserted and a
                ' message is shown.
                If dt_where.Rows.Count = 0 Then
                    'Wenn nicht dann hauptdaten einfügen
                    Dim str_sqlInsSchl As String = "insert into t_schlm_schluessel (schluessel_nr,schl_name,anlagen_id,schl_anzahl) " & vbNewLine
                    ' The count comes from the numeric control and is appended as is. E.g. number
                    ' 17, name Haupt, installation 3, count 2 give values ('17','Haupt',3,2).
                    str_sqlInsSchl &= " values ('" & SqlText(Me.tbKeyNrNeu.Text) & "','" & SqlText(Me.tbKeynameNeu.Text) & "'," & m_AnlagenId & "," & tbKeyAnzahl.Value & ")"
                    m_ds.ExcecuteNonQuery(str_sqlInsSchl)

                    'max id aus t_schlm_schluessel holen
                    Dim maxzylID As Integer = TORTERIO.BLL.FMCommon.GetMaxAutoIDFromTable(m_ds, "t_schlm_schluessel", "id")
                    ' maxzylID is read after the insert. The same maxzylID is reused for every
                    ' cylinder history row below, while person history rows pass 0.
                    DBLayer.InsertHistorie("", "", m_ds, Me.tbKeyNrNeu.Text, m_AnlagenId, "Schlüssel Neu(Kopie) von Schlüssel " & tbKeyAlt.Text, Now, False, maxzylID, "", "", "Schlüssel neu von Kopie")
                    ' Extended history for the new key, with empty cylinder and person fields.
                    DBLayer.InsertHistorieErweitert(m_ds, m_AnlagenId, "Schlüssel", "Neu", "", tbKeyNrNeu.Text, "", "")
                    If chkZylCopy.Checked = True Then
                        'Zylinderzuweisung übernehmen wenn gewollt
                        'bestehende Zuweisungen zum alten Schlüssel lesen
                        Dim str_sqlSelZylZU As String = "select * from T_SCHLM_ZUWEISUNG_ZYLINDER where anlagen_id=" & m_AnlagenId & " and schluessel_nr='" & SqlText(Me.m_KeyNrOld) & "'"
                        Dim dt_whereZylZU As DataTable = m_ds.RunQuery(str_sqlSelZylZU)
                        ' Each old assignment gives one insert and two history rows. With no rows,
                        ' nothing is copied.
                        For Each dr_Zyl As DataRow In dt_whereZylZU.Rows
                            'Für den neuen Schlüssel neue Zuweisung aufnehmen
                            Dim str_sqlInsZylZU As String = "insert into T_SCHLM_ZUWEISUNG_ZYLINDER (schluessel_nr,zylinder_nr,anlagen_id) values('" & SqlText(Me.tbKeyNrNeu.Text) & "','" & SqlText(dr_Zyl("zylinder_nr")) & "'," & m_AnlagenId & ") "
                            m_ds.ExcecuteNonQuery(str_sqlInsZylZU)
                            DBLayer.InsertHistorie("", "", m_ds, tbKeyNrNeu.Text, m_AnlagenId, "Schlüssel Zylinder zuweisung (Kopie)", Now, False, maxzylID, "", "", "Schlüsselzuweisung(Kopie)")
                            DBLayer.InsertHistorieErweitert(m_ds, m_AnlagenId, "Zylinder/Schlüssel", "Zuweisung", dr_Zyl("zylinder_nr"), tbKeyNrNeu.Text, "", "")
                        Next
                    End If
                    ' Runs whether or not cylinders were copied.
                    If chkPersCopy.Checked = True Then
                        'Schlüssel Person zuweisung übernehmen wenn gewollt
                        Dim str_sqlSelKeyPersZU As String = "select * from T_SCHLM_ZUWEISUNG_PERSONAL where anlagen_id=" & m_AnlagenId & " and schluessel_nr='" & SqlText(Me.m_KeyNrOld) & "'"
                        Dim dt_whereKeyPersZU As DataTable = m_ds.RunQuery(str_sqlSelKeyPersZU)
                        For Each dr_Pers As DataRow In dt_whereKeyPersZU.Rows
                            'Für den neuen Schlüssel neue Zuweisung aufnehmen
                            Dim str_sqlInsZylZU As String = "insert into T_SCHLM_ZUWEISUNG_PERSONAL  (schluessel_nr,personal_id,anlagen_id,datum,meldung,schluessel_unternr)" & vbNewLine
                            ' Date, message and sub-number are copied unchanged from the old
                            ' assignment (the date as a parameter). Only the key number is replaced.
                            str_sqlInsZylZU &= (" values('" & SqlText(Me.tbKeyNrNeu.Text) & "','" & SqlText(dr_Pers("personal_id")) & "'," & m_AnlagenId & ",@datum,'" & SqlText(dr_Pers("meldung")) & "','" & SqlText(dr_Pers("schluessel_unternr")) & "') ")
                            ' The date goes in as a parameter, so it is not turned into text
                            ' inside the SQL string.
                            m_ds.ExcecuteNonQuery(str_sqlInsZylZU, m_ds.GetNewParameter("@datum", dr_Pers("datum")))
                            ' The person's id is passed here so the history entry records who
                            ' holds the new key.
                            DBLayer.InsertHistorie(dr_Pers("personal_id"), "", m_ds, tbKeyNrNeu.Text, m_AnlagenId, "Schlüssel/Person Zuweisung", Now, False, 0, "", "", "Schlüsselausgabe")
                            DBLayer.InsertHistorieErweitert(m_ds, m_AnlagenId, "Schlüssel", "Ausgabe", "", tbKeyNrNeu.Text, "", dr_Pers("personal_id"))
                        Next
                    End If
                    ' Reached once the key and any ticked copies have been written.
                    MsgBox("Kopieren erfolgreich", MsgBoxStyle.Information)
                Else
                    MsgBox("Die Schlüsselnummer(" & Me.tbKeyNrNeu.Text & ") gibt es bereits." & vbNewLine & "Bitte geben Sie eine andere Schlüsselnummer ein.", MsgBoxStyle.Information)
                End If
            Else
                MsgBox("Beide Felder müssen ausgefüllt werden.", MsgBoxStyle.Information, "Schlüsselmanagement")
                Exit Sub
            End If
        Catch ex As Exception
            ' Any exception from the queries or history calls ends up here. Its message is added
            ' to the error text.
            TORTERIO.LogHandler.ShowError(GetType(FKeyCopy), "Fehler beim Kopieren des Schlüssel.  " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Closes the form without saving. Saving does not close the form.
        Me.Close()
    End Sub

  
End Class
 
