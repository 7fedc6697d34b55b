' Fills the Excel lock-plan template with one locking system's data from the database. The click
' handler opens the template through late-bound COM automation and reads a large block of the
' first sheet into a 2-D array. It then fills header cells, a cylinder list, a transposed key list
' and a cylinder-key cross matrix, and writes the array back in one assignment. All queries go
' through m_ds.RunQuery, filtered by m_SAId, which the partial class shares. The Finally block
' closes that connection on every path, and errors are passed to the log handler.
Imports TORTERIO.XMLStructure
Imports TORTERIO.Tools
Imports TORTERIO.PlugInLib
Imports TORTERIOObjectLibrary
Imports System.Data.OleDb


Partial Public Class SMImpExp
    Inherits System.Windows.Forms.Form

    Private Sub llexport_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llexport.LinkClicked
        Dim ExcelApp As Object
        Dim ExcelDatei As String
        Dim objArbeitsmappe As Object
        Dim objArbeitsblatt As Object
        Dim arr As Array
        Dim dr_SA As DataRow
        Dim Query As String
        Dim dt_Anlage As DataTable
        Dim queryLiegenschaft As String
        Dim dt_Liegenschafterg As DataTable
        Dim liegenschaftrow As DataRow
        Dim queryHersteller As String
        Dim dt_Herstellererg As DataTable
        Dim herstellererow As DataRow
        Dim queryLieferanten As String
        Dim dt_lieferantenerg As DataTable
        Dim lieferantenrow As DataRow
        Dim queryzylliste As String
        Dim dt_zylliste As DataTable
        Dim lzyl As Integer
        Dim querylsschlliste As String
        Dim dt_schlliste As DataTable
        Dim lschl As Integer
        Dim queryZylprokey As String
        Dim dt_zylprokey As DataTable
        Dim row As Integer
        Try
            ' The template is looked up under the plug-in data path; if it is missing, only a
            ' message appears and no query runs.
            ExcelDatei = IO.Path.Combine(PlugInManager.AppDataPath, "templates\Schliessplan_Template.xltx")
            If IO.File.Exists(ExcelDatei) Then

                ' CreateObject binds Excel late, so every call on these objects is resolved at run
                ' time; Excel stays visible and the result is left open for the user.
                ExcelApp = CreateObject("Excel.Application")
                ExcelApp.Visible = True
                ExcelApp.Workbooks.Open(ExcelDatei)
                objArbeitsmappe = ExcelApp.Workbooks(1)
                objArbeitsblatt = ExcelApp.Worksheets(1)
                objArbeitsblatt.Range("A1")
                arr = objArbeitsblatt.UsedRange.Value2
                ' Value2 of a multi-cell range yields a 1-based array indexed (row, column), so
                ' arr(3, 4) is cell D3.
                arr = objArbeitsblatt.Range("A1:BIO5000").Value2
                arr(3, 4) = m_SAName
                Query = "select * from t_schlm_anlage where id=" & m_SAId
                dt_Anlage = m_ds.RunQuery(Query)
                ' Rows(0) throws when no system has this id; the Catch block then reports the
                ' error.
                dr_SA = dt_Anlage.Rows(0)
                ' Only lieg_id is compared as text, so its single quotes are doubled; the other
                ' ids are joined in as numbers.
                queryLiegenschaft = "SELECT  wirtschaftskoerper as  name FROM t_liegenschaft  where liegid ='" & dr_SA.Item("lieg_id").ToString.Replace("'", "''") & "'"
                dt_Liegenschafterg = m_ds.RunQuery(queryLiegenschaft)
                If dt_Liegenschafterg.Rows.Count > 0 Then
                    liegenschaftrow = dt_Liegenschafterg.Rows(0)
                    arr(4, 4) = liegenschaftrow.Item("name").ToString
                End If
                queryHersteller = "select name from t_schlm_hersteller where id=" & dr_SA.Item("Hersteller_id").ToString
                dt_Herstellererg = m_ds.RunQuery(queryHersteller)
                If dt_Herstellererg.Rows.Count > 0 Then
                    herstellererow = dt_Herstellererg.Rows(0)
                    arr(6, 4) = herstellererow.Item("name").ToString

                End If
                queryLieferanten = "select name from t_schlm_hersteller where id=" & dr_SA.Item("Lieferanten_id").ToString
                dt_lieferantenerg = m_ds.RunQuery(queryLieferanten)
                If dt_lieferantenerg.Rows.Count > 0 Then
                    lieferantenrow = dt_lieferantenerg.Rows(0)
                    ' The supplier goes into the same cell D6 as the manufacturer, on a new line;
                    ' without a manufacturer row, it is appended to whatever the template holds
                    ' there.
                    arr(6, 4) = arr(6, 4) & vbNewLine & lieferantenrow.Item("name").ToString
                End If

                arr(2, 7) = dr_SA.Item("nr").ToString
                queryzylliste = DBLayer.GetsqlSMZylinderliste()
                ' The shared cylinder-list SQL uses the placeholder @anlagenId, replaced textually
                ' by the system id.
                queryzylliste = queryzylliste.Replace("@anlagenId", m_SAId)
                dt_zylliste = m_ds.RunQuery(queryzylliste)
                ' Cylinders fill one row each from row 9 in columns B to J, so the third cylinder
                ' lands in row 11.
                lzyl = 9
                For Each dr As DataRow In dt_zylliste.Rows
                    arr(lzyl, 2) = dr.Item("zyl_name").ToString
                    arr(lzyl, 3) = dr.Item("zyl_anzahl").ToString
                    arr(lzyl, 5) = dr.Item("freie_zylinder").ToString
                    arr(lzyl, 6) = dr.Item("zylinderart").ToString
                    arr(lzyl, 7) = dr.Item("zylindersystem").ToString
                    arr(lzyl, 8) = dr.Item("zylinderlaenge").ToString
                    arr(lzyl, 9) = dr.Item("zylinderfarbe").ToString
                    arr(lzyl, 10) = dr.Item("zylinder_nr").ToString
                    lzyl = lzyl + 1
                Next

                ' Free keys are the key count minus lost keys minus the number of personnel
                ' assignments for that key number in the same system; ver_key is that assignment
                ' count alone.
                querylsschlliste = "select schluessel_nr,mehrfach,id,schl_name,art,schl_anzahl,schl_verlust,schl_defekt, (schl_anzahl-schl_verlust-(select count(schluessel_nr) as cnt_vergeben from  t_schlm_zuweisung_personal where t_schlm_zuweisung_personal.anlagen_id=t_schlm_schluessel.anlagen_id and t_schlm_zuweisung_personal.schluessel_nr="
                querylsschlliste = querylsschlliste & "t_schlm_schluessel.schluessel_nr)) as freie_schluessel,(select count(schluessel_nr) as cnt_vergeben from  t_schlm_zuweisung_personal where t_schlm_zuweisung_personal.anlagen_id=t_schlm_schluessel.anlagen_id and t_schlm_zuweisung_personal.schluessel_nr= t_schlm_schluessel.schluessel_nr) as ver_key from t_schlm_schluessel where anlagen_id = " & m_SAId
                dt_schlliste = m_ds.RunQuery(querylsschlliste)
                ' Keys are laid out transposed, one column each from column K (11), with their
                ' attributes in rows 2 to 8; the second key therefore fills column L.
                lschl = 11
                For Each dr As DataRow In dt_schlliste.Rows
                    arr(8, lschl) = dr.Item("schluessel_nr").ToString
                    arr(7, lschl) = dr.Item("schl_name").ToString
                    arr(6, lschl) = dr.Item("schl_anzahl").ToString
                    arr(5, lschl) = dr.Item("freie_schluessel").ToString
                    arr(4, lschl) = dr.Item("schl_verlust").ToString
                    arr(3, lschl) = dr.Item("art").ToString
                    arr(2, lschl) = dr.Item("mehrfach").ToString
                    lschl = lschl + 1
                Next


                queryZylprokey = "select * from t_schlm_zuweisung_zylinder where anlagen_id =" & m_SAId
                dt_zylprokey = m_ds.RunQuery(queryZylprokey)
                row = 0
                For Each dr As DataRow In dt_zylprokey.Rows
                    If dt_zylprokey.Rows.Count = row Then
                        Exit For
                    End If
                    ' The value kept in column is the sheet row and columnzh the sheet column,
                    ' matching both lists. An assignment of the second cylinder to the third key
                    ' marks arr(10, 13), cell M10.
                    Dim column As Int32 = 9
                    Dim columnzh As Integer = 11
                    For Each drzyl As DataRow In dt_zylliste.Rows
                        ' Both items are Object, so = is compared late-bound at run time.
                        If drzyl.Item("zylinder_nr") = dr.Item("zylinder_nr") Then
                            For Each drschlz As DataRow In dt_schlliste.Rows
                                If drschlz.Item("schluessel_nr") = dr.Item("schluessel_nr") Then
                                    arr(column, columnzh) = "X"
                                End If
                                columnzh = columnzh + 1
                            Next
                        End If
                        column = column + 1
                    Next
                Next
                ' Writing the whole array back in one call updates the sheet with a single COM
                ' round trip instead of one per cell.
                objArbeitsblatt.Range("A1:BIO5000").Value2 = arr
                MsgBox("Export wurde durchgeführt.",vbInformation)
            Else
                MsgBox("Filetemplate ist nicht vorhanden!",vbExclamation)
            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(SMImpExp), "Fehler beim Export der Schließanlage" & vbNewLine & ex.Message, ex)
        Finally
            ' This also runs on the missing-template path, where the connection was never used.
            If IsNothing(m_ds) = False Then m_ds.CloseConnection()
        End Try
    End Sub
  
End Class
