' Copies a cylinder within one locking system (anlagen_id) under a new number and name, along with
' its key assignments. The caller passes in the data source and the source cylinder's number,
' system id and name. Load shows the source cylinder. Save checks that the new number is unused,
' copies the cylinder rows and then the assignment rows. All statements are built as SQL text,
' with values quoted through SqlText.
Imports TORTERIO.XMLStructure
Public Enum ModeEnum
    Neu
    Bearbeiten
End Enum

Public Class SMZylZylinderKopieren
    Private m_ds As TORTERIODataSource
    Private m_zylnr As String = ""
    Private m_zylName As String = ""
    ''' <summary>
    ''' The system id is concatenated unquoted into every statement, so it always appears as a plain
    ''' number.
    ''' </summary>
    Private m_SAID As Integer


    Public Sub New(ByVal ds As TORTERIODataSource, ByVal Zylindernr As String, ByVal Schliessanalge As Integer, ByVal Zylindername As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ds = ds
        m_zylnr = Zylindernr
        m_SAID = Schliessanalge
        m_zylName = Zylindername
    End Sub
    Private Sub SMZylZylinderKopieren_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Any exception here is swallowed, so the form still opens.
            tbZylAlt.Text = m_zylnr & " / " & m_zylName
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Doubling single quotes keeps a value inside its quoted SQL literal: O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            If tbZylnameNeu.Text <> String.Empty AndAlso tbZylnrNeu.Text <> String.Empty Then
                'prüfen ob ZylNr bereits vorhanden
                Dim chk As String = "select zylinder_nr from t_schlm_zylinder where zylinder_nr='" & SqlText(tbZylnrNeu.Text) & "' and anlagen_id=" & m_SAID
                ' The duplicate check is limited to the same system, so the same number may exist
                ' in another system.
                If m_ds.RunQuery(chk).Rows.Count = 0 Then
                    Dim stmt As String = "select * from t_schlm_zylinder where zylinder_nr='" & SqlText(m_zylnr) & "' and anlagen_id=" & m_SAID
                    Dim dt As DataTable = m_ds.RunQuery(stmt)
                    For Each row As DataRow In dt.Rows
                        Dim SQL As String = "insert into t_schlm_zylinder(zylinder_nr,hersteller_id,zylinderlaenge,zylindersystem,zylinderart,zylinderfarbe,zyl_name,zyl_anzahl,anlagen_id) values("
                        ' hersteller_id goes in unquoted while the other attributes are copied as
                        ' text. zyl_anzahl is always set to 3, whatever the source row holds.
                        SQL = SQL & "'" & SqlText(tbZylnrNeu.Text) & "'," & row.Item("hersteller_id") & ",'" & SqlText(row.Item("zylinderlaenge")) & "','" & SqlText(row.Item("zylindersystem")) & "','" & SqlText(row.Item("zylinderart")) & "','" & SqlText(row.Item("zylinderfarbe")) & "','" & SqlText(tbZylnameNeu.Text) & "',3," & m_SAID & ")"
                        m_ds.ExcecuteNonQuery(SQL)
                    Next

                    'Zuordnungen kopieren
                    stmt = "select * from T_SCHLM_ZUWEISUNG_ZYLINDER where zylinder_nr='" & SqlText(m_zylnr) & "' and anlagen_id=" & m_SAID
                    ' dt is reused, and each key assigned to the source cylinder gets the same
                    ' assignment for the new number.
                    dt = m_ds.RunQuery(stmt)
                    For Each row As DataRow In dt.Rows
                        Dim SQL As String = "insert into T_SCHLM_ZUWEISUNG_ZYLINDER(schluessel_nr,zylinder_nr,anlagen_id) values"
                        SQL = SQL & "('" & SqlText(row.Item("schluessel_nr").ToString) & "','" & SqlText(tbZylnrNeu.Text) & "'," & m_SAID & ")"
                        m_ds.ExcecuteNonQuery(SQL)
                    Next

                    MsgBox("Kopieren erfolgreich.", MsgBoxStyle.Information)
                    ' The form closes only after both loops finish. An exception in either loop
                    ' jumps to the Catch, and rows inserted before it remain.
                    Me.Close()
                Else
                    MsgBox("Zylindernr. bereits vorhanden. ", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Beide Felder müssen ausgefüllt werden.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim kopieren." & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
