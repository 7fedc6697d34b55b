' Stand-in for the host's business layer (TORTERIO.BLL): persons, companies, locking systems, appointments,
' occupancy, insert/update helper, grid helpers and the keys of the plan's selection. Each member runs against
' the host's tables in the database (stubs/db/host.sql) or the plan stand-in.
Imports System.Data.Common
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

Namespace TORTERIO.BLL

    Public Class FMCommon
        ''' <summary>The highest value of the id column (0 for an empty table).</summary>
        Public Shared Function GetMaxAutoIDFromTable(ByVal ds As TORTERIODataSource, ByVal table As String, ByVal column As String) As Integer
            Dim v = ds.GetValue("select max(" & column & ") from " & table)
            If v Is Nothing OrElse IsDBNull(v) Then Return 0
            Return CInt(v)
        End Function

        ''' <summary>The names (Ident) of the persons in "p1;p2;".</summary>
        Public Shared Function GetIdentsFromPNRs(ByVal ds As TORTERIODataSource, ByVal pnrs As String) As String
            Dim names As New List(Of String)
            For Each pnr In Split(pnrs & "", ";").Where(Function(x) x.Trim <> "")
                Dim v = ds.GetValue("select ident from t_fms_person where pnr = @pnr", {ds.GetNewParameter("@pnr", pnr.Trim)})
                names.Add(If(v Is Nothing OrElse IsDBNull(v), pnr, v.ToString.Trim))
            Next
            Return Join(names.ToArray, "; ")
        End Function

        Public Shared Function GetEmailFromPNR(ByVal ds As TORTERIODataSource, ByVal pnr As String, ByVal mitName As Boolean, ByVal defaultMail As String) As String
            Dim v = ds.GetValue("select email from t_fms_person where pnr = @pnr", {ds.GetNewParameter("@pnr", pnr)})
            If v Is Nothing OrElse IsDBNull(v) OrElse v.ToString = "" Then Return defaultMail
            Return v.ToString
        End Function

        ''' <summary>Date as the text the plug-in keeps in its date columns (dd-MM-yyyy, read back with "-" as ".").</summary>
        Public Shared Function DateToString(ByVal d As DateTime) As String
            Return d.ToString("dd-MM-yyyy")
        End Function

        Public Shared Function FromX14Date(ByVal s As String) As DateTime
            Dim d As DateTime
            If DateTime.TryParseExact(s, {"yyyyMMddHHmmss", "yyyyMMdd"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
            Return CDate(s)
        End Function

        ''' <summary>The drawing's file path without folder and extension differences (as the host compares drawings).</summary>
        Public Shared Function GetDWFPath(ByVal xmlPath As String) As String
            If xmlPath Is Nothing Then Return ""
            Return IO.Path.ChangeExtension(xmlPath, ".dwf")
        End Function

        ''' <summary>Selects the element in the plan and zooms to it; an element (or floor) of another drawing opens that drawing.</summary>
        Public Shared Sub ZoomToElement(ByVal rkvId As String, ByVal pm As PlugInLib.PlugInManager, ByVal source As String)
            Dim doc = XMLDoc.CurrentXMLDoc
            If doc Is Nothing Then Return
            If Not doc.GraphDoc.GraphObjects.Any(Function(o) o.RKVId.StartsWith(rkvId)) AndAlso XMLDoc.FindDrawingOf(rkvId) <> "" Then
                PlugInLib.PlugInManager.OpenDrawing(XMLDoc.FindDrawingOf(rkvId))
                doc = XMLDoc.CurrentXMLDoc
            End If
            Dim g = doc.GraphDoc.GraphObjects.FirstOrDefault(Function(o) o.RKVId = rkvId)
            If g IsNot Nothing Then
                PlugInLib.PlugInManager.ZoomOnElement(g, 4)
                g.SelectMe(False)
            End If
        End Sub

        Public Shared Function AddTextboxColumnToDG(ByVal dg As DataGridView, ByVal name As String, ByVal header As String, ByVal dataProperty As String, ByVal minWidth As Integer, ByVal width As Integer, ByVal autoSize As DataGridViewAutoSizeColumnMode, ByVal sortable As Boolean, ByVal visible As Boolean, Optional ByVal format As String = "", Optional ByVal alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft, Optional ByVal style As DataGridViewCellStyle = Nothing) As DataGridViewTextBoxColumn
            Dim c As New DataGridViewTextBoxColumn With {.SortMode = If(sortable, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)}
            Return AddColumn(dg, c, name, header, dataProperty, minWidth, width, autoSize, False, visible, format, alignment, style)
        End Function

        Public Shared Function AddCheckboxColumnToDG(ByVal dg As DataGridView, ByVal name As String, ByVal header As String, ByVal dataProperty As String, ByVal width As Integer, ByVal autoSize As DataGridViewAutoSizeColumnMode, ByVal [readOnly] As Boolean, ByVal visible As Boolean, ByVal threeState As Boolean) As DataGridViewCheckBoxColumn
            Dim c As New DataGridViewCheckBoxColumn With {.ThreeState = threeState}
            Return AddColumn(dg, c, name, header, dataProperty, 5, width, autoSize, [readOnly], visible, "", DataGridViewContentAlignment.MiddleCenter, Nothing)
        End Function

        Public Shared Function AddCmbBoxColumnToDG(ByVal dg As DataGridView, ByVal name As String, ByVal header As String, ByVal dataProperty As String, ByVal width As Integer, ByVal source As Object, ByVal displayMember As String, ByVal valueMember As String, ByVal autoSize As DataGridViewAutoSizeColumnMode, ByVal [readOnly] As Boolean, ByVal visible As Boolean, Optional ByVal format As String = "", Optional ByVal alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft, Optional ByVal style As DataGridViewCellStyle = Nothing) As DataGridViewComboBoxColumn
            Dim c As New DataGridViewComboBoxColumn With {.DisplayMember = displayMember, .ValueMember = valueMember}
            If source IsNot Nothing Then c.DataSource = source
            Return AddColumn(dg, c, name, header, dataProperty, 5, width, autoSize, [readOnly], visible, format, alignment, style)
        End Function

        Public Shared Function AddDeleteColumnToDG(ByVal dg As DataGridView) As DataGridViewImageColumn
            Dim c As New DataGridViewImageColumn With {.Name = "colDelete", .HeaderText = "", .Width = 24, .Image = SystemIcons.Error.ToBitmap}
            dg.Columns.Add(c)
            Return c
        End Function

        Private Shared Function AddColumn(Of T As DataGridViewColumn)(ByVal dg As DataGridView, ByVal c As T, ByVal name As String, ByVal header As String, ByVal dataProperty As String, ByVal minWidth As Integer, ByVal width As Integer, ByVal autoSize As DataGridViewAutoSizeColumnMode, ByVal [readOnly] As Boolean, ByVal visible As Boolean, ByVal format As String, ByVal alignment As DataGridViewContentAlignment, ByVal style As DataGridViewCellStyle) As T
            c.Name = name : c.HeaderText = header : c.DataPropertyName = dataProperty
            c.MinimumWidth = Math.Max(2, minWidth) : c.Width = Math.Max(c.MinimumWidth, width) : c.AutoSizeMode = autoSize
            c.ReadOnly = [readOnly] : c.Visible = visible
            If style IsNot Nothing Then c.DefaultCellStyle = style
            If format <> "" Then c.DefaultCellStyle.Format = format
            c.DefaultCellStyle.Alignment = alignment
            dg.Columns.Add(c)
            Return c
        End Function
    End Class

    Public Class FMPerson
        Public Shared Function GetPersonByPNR(ByVal ds As TORTERIODataSource, ByVal pnr As Object) As DataTable
            Return ds.RunQuery("select * from t_fms_person where pnr = @pnr", {ds.GetNewParameter("@pnr", Convert.ToString(pnr))})
        End Function
        ''' <summary>The person, or else the company with that id, with an IsFirma flag.</summary>
        Public Shared Function GetPersonByPNRSchl(ByVal ds As TORTERIODataSource, ByVal pnr As Object) As DataTable
            Return ds.RunQuery("select pnr, ident, 0 as isfirma from t_fms_person where pnr = @pnr union all select cast(autoid as varchar), firma, 1 from t_firmenverwaltung where cast(autoid as varchar) = @pnr", {ds.GetNewParameter("@pnr", Convert.ToString(pnr))})
        End Function
    End Class

    Public Class FMFirmen
        Public Shared Function SelectFirma(ByVal ds As TORTERIODataSource, ByVal id As Integer) As DataRow
            Return ds.GetFirstRow("select * from t_firmenverwaltung where autoid = @id", {ds.GetNewParameter("@id", id)})
        End Function
    End Class

    Public Class FMSchluessel
        Public Shared Function GetSchliessanlage(ByVal ds As TORTERIODataSource) As DataTable
            Return ds.RunQuery("select * from t_schlm_anlage order by name")
        End Function
        ''' <summary>The locking systems of a Liegenschaft.</summary>
        Public Shared Function GetSchliessanlage(ByVal ds As TORTERIODataSource, ByVal liegId As String) As DataTable
            Return ds.RunQuery("select * from t_schlm_anlage where cast(lieg_id as varchar) = @lieg order by name", {ds.GetNewParameter("@lieg", liegId)})
        End Function
        Public Shared Function GetSchliessanlage(ByVal ds As TORTERIODataSource, ByVal id As Integer) As DataRow
            Return ds.GetFirstRow("select * from t_schlm_anlage where id = @id", {ds.GetNewParameter("@id", id)})
        End Function

        ''' <summary>The ids of a quoted SQL list ('a','b') as one parameter value "a,b" (for = any(string_to_array(...))).</summary>
        Private Shared Function IdParam(ByVal quotedIds As String) As String
            Return Join(Split(quotedIds & "", ",").Select(Function(x) x.Trim.Trim("'"c).Replace("''", "'")).ToArray, ",")
        End Function

        Private Const DoorsAndItems As String = "(select rkv_id, zu_raum_innen as innen, zu_raum_aussen as aussen from qrr_tuer union all select rkv_id, zu_raum_innen, zu_raum_aussen from qrr_fenster union all select rkv_id, zu_raum_id, null from qrr_moebel)"

        ''' <summary>Doors, windows and lockable items on the given floors (or bordering the given rooms) with their
        ''' inner and outer room (columns rkv_id, innen, aussen), keyed by their RKV id.</summary>
        Public Shared Function SelectInnenAussenRkvIdDict(ByVal ds As TORTERIODataSource, ByVal quotedIds As String) As Dictionary(Of String, DataRow)
            Dim d As New Dictionary(Of String, DataRow)
            Dim dt = ds.RunQuery("select * from " & DoorsAndItems & " d where left(rkv_id, 14) = any(string_to_array(@ids, ',')) or innen = any(string_to_array(@ids, ',')) or aussen = any(string_to_array(@ids, ','))", {ds.GetNewParameter("@ids", IdParam(quotedIds))})
            For Each r As DataRow In dt.Rows
                d(r("rkv_id").ToString) = r
            Next
            Return d
        End Function

        ''' <summary>A row per door (window, item) on the given floors with a cylinder fitted, per key of that cylinder and
        ''' holder of the key: system, inner/outer room data, cylinder, key and holder (ident). Only the given doors
        ''' when tuerIds is not empty; only system said unless alleSysteme. Ordered by inner room and door.</summary>
        Public Shared Function SelectSchluesselZuRaum(ByVal ds As TORTERIODataSource, ByVal said As Integer, ByVal tuerIds As String, ByVal raumIds As String, ByVal alleSysteme As Boolean) As DataTable
            Return ds.RunQuery("select t.tuer_id, t.anlagen_id as anlagenid, a.name as anlagenname, d.innen, d.aussen, ri.raumbuchnummer as innenrbnr, ra.raumbuchnummer as aussenrbnr, " &
                "ri.tuersnr as innentrsnr, ra.tuersnr as aussentrsnr, ri.nutzung as innennutzung, ra.nutzung as aussennutzung, zyl.zylindersystem, t.zylinder_nr, zyl.zyl_name, " &
                "s.schluessel_nr, s.schl_name, coalesce(p.ident, f.firma) as ident " &
                "from t_schlm_zuweisung_tuer_sonst t inner join " & DoorsAndItems & " d on d.rkv_id = t.tuer_id " &
                "inner join t_schlm_anlage a on a.id = t.anlagen_id " &
                "left join qrr_raum ri on ri.rkv_id = d.innen left join qrr_raum ra on ra.rkv_id = d.aussen " &
                "left join t_schlm_zylinder zyl on zyl.anlagen_id = t.anlagen_id and zyl.zylinder_nr = t.zylinder_nr " &
                "left join t_schlm_zuweisung_zylinder zz on zz.anlagen_id = t.anlagen_id and zz.zylinder_nr = t.zylinder_nr " &
                "left join t_schlm_schluessel s on s.anlagen_id = zz.anlagen_id and s.schluessel_nr = zz.schluessel_nr and s.ausdat is null " &
                "left join t_schlm_zuweisung_personal zp on zp.anlagen_id = s.anlagen_id and zp.schluessel_nr = s.schluessel_nr " &
                "left join t_fms_person p on p.pnr = zp.personal_id left join t_firmenverwaltung f on f.autoid = zp.firmenid " &
                "where left(t.tuer_id, 14) = any(string_to_array(@raum, ',')) and (@tuer = '' or t.tuer_id = any(string_to_array(@tuer, ','))) and (@alle = 1 or t.anlagen_id = @said) " &
                "order by d.innen, t.tuer_id, t.anlagen_id, t.zylinder_nr, s.schluessel_nr, 17",
                {ds.GetNewParameter("@raum", IdParam(raumIds)), ds.GetNewParameter("@tuer", IdParam(tuerIds)), ds.GetNewParameter("@alle", If(alleSysteme, 1, 0)), ds.GetNewParameter("@said", said)})
        End Function
    End Class

    Public Class BelegungRow
        Public Property RKVId As String
    End Class

    Public Class FMBelegungLayer
        ''' <summary>The room the person occupies (host's occupancy table), Nothing without one.</summary>
        Public Shared Function GetCurrentUserBelegung(ByVal ds As TORTERIODataSource, ByVal pnr As String) As BelegungRow
            Dim v = ds.GetValue("select rkv_id from t_fm_belegung where pnr = @pnr", {ds.GetNewParameter("@pnr", pnr)})
            If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
            Return New BelegungRow With {.RKVId = v.ToString}
        End Function
    End Class

    ''' <summary>Builds an INSERT or UPDATE of one table from named values.</summary>
    Public Class InsertUpateManager
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_table As String
        Private ReadOnly m_values As New List(Of KeyValuePair(Of String, Object))
        Private ReadOnly m_where As New List(Of KeyValuePair(Of String, Object))
        Public Sub New(ByVal ds As TORTERIODataSource, ByVal table As String)
            m_ds = ds : m_table = table
        End Sub
        Public Sub AddDataParameter(ByVal column As String, ByVal value As Object)
            m_values.Add(New KeyValuePair(Of String, Object)(column, If(value, DBNull.Value)))
        End Sub
        Public Sub AddWhereParameter(ByVal column As String, ByVal value As Object)
            m_where.Add(New KeyValuePair(Of String, Object)(column, If(value, DBNull.Value)))
        End Sub
        Public Function PerformInsert() As Integer
            Dim ps = m_values.Select(Function(kv, i) m_ds.GetNewParameter("@v" & i, kv.Value)).ToArray
            Return m_ds.ExcecuteNonQuery("insert into " & m_table & " (" & Join(m_values.Select(Function(kv) kv.Key).ToArray, ", ") & ") values (" & Join(ps.Select(Function(p) p.ParameterName).ToArray, ", ") & ")", ps)
        End Function
        Public Function PerformUpdate() As Integer
            Dim ps As New List(Of DbParameter)
            Dim sets = m_values.Select(Function(kv, i) kv.Key & " = @v" & i).ToArray
            Dim wh = m_where.Select(Function(kv, i) kv.Key & " = @w" & i).ToArray
            ps.AddRange(m_values.Select(Function(kv, i) m_ds.GetNewParameter("@v" & i, kv.Value)))
            ps.AddRange(m_where.Select(Function(kv, i) m_ds.GetNewParameter("@w" & i, kv.Value)))
            Return m_ds.ExcecuteNonQuery("update " & m_table & " set " & Join(sets, ", ") & If(wh.Length > 0, " where " & Join(wh, " and "), ""), ps.ToArray)
        End Function
    End Class

    ''' <summary>Appointments (reminders) in the host's appointment table t_fm_termine.</summary>
    Public Class FMTerminLayer
        Public Shared Sub SaveDates(ByVal ds As TORTERIODataSource, ByVal modul As String, ByVal name As String, ByVal zuId As Integer, ByVal schluessel As String, ByVal datum As DateTime?, ByVal kategorie As String, ByVal beschreibung As String)
            ' One appointment per assignment (zuId): each issued copy has its own reminder, a return clears only its own.
            ds.ExcecuteNonQuery("delete from t_fm_termine where modul = @m and tername = @n and zuid = @z", ds.GetNewParameter("@m", modul), ds.GetNewParameter("@n", name), ds.GetNewParameter("@z", zuId))
            If datum.HasValue Then
                ds.ExcecuteNonQuery("insert into t_fm_termine (modul, tername, terkategorie, zuid, schluessel, erinnerungsdt, beschreibung) values (@m, @n, @k, @z, @s, @d, @b)", ds.GetNewParameter("@m", modul), ds.GetNewParameter("@n", name), ds.GetNewParameter("@k", kategorie), ds.GetNewParameter("@z", zuId), ds.GetNewParameter("@s", schluessel), ds.GetNewParameter("@d", datum.Value), ds.GetNewParameter("@b", beschreibung))
            End If
        End Sub
        Public Shared Sub HandleTerminEvent(ByVal ds As TORTERIODataSource, ByVal termin As PM.Parameters.Termin, ByVal userId As Integer)
            ' The host sends the appointment's e-mail here; without a mail server the event is only logged.
            Debug.WriteLine("Termin " & termin.Schluessel & " für " & termin.Email1)
        End Sub
    End Class

End Namespace

Namespace TORTERIO.BLL.FmsTreeNodes
    ''' <summary>A node of the host's facility tree (ClassId 10: a floor).</summary>
    Public Class cFMSTreeNode
        Public Property ClassId As Integer
        Public Property RKVId As String
    End Class
End Namespace

Namespace TORTERIO.BLL.PM.Parameters
    Public Class Termin
        Public Sub New(ByVal id As String, ByVal art As String, ByVal modul As String, ByVal titel As String, ByVal refId As Integer, ByVal schluessel As String, ByVal datum As String)
            Me.Art = art : Me.Modul = modul : Me.Titel = titel : Me.RefId = refId : Me.Schluessel = schluessel : Me.Datum = datum
        End Sub
        Public Property Art As String
        Public Property Modul As String
        Public Property Titel As String
        Public Property RefId As Integer
        Public Property Schluessel As String
        Public Property Datum As String
        Public Property Beschreibung As String
        Public Property Email1 As String
    End Class
End Namespace

Namespace TORTERIO.BLL.Common
    ''' <summary>Keys of the plan's current selection and of the rooms of the opened drawing.</summary>
    Public Class ObjectKeyProvider
        Private Shared Function Selected() As IEnumerable(Of TORTERIOGBase)
            If XMLDoc.CurrentXMLDoc Is Nothing Then Return New TORTERIOGBase() {}
            Return XMLDoc.CurrentXMLDoc.GraphDoc.Selection
        End Function
        Private Shared Function Rooms(ByVal doc As XMLDoc) As IEnumerable(Of TORTERIOGBase)
            If doc Is Nothing Then Return New TORTERIOGBase() {}
            Return doc.GraphDoc.GraphObjects.Where(Function(g) g.GewerkID = 49)
        End Function
        Private Shared Function ByGewerk(ByVal gewerkIds As Object) As String()
            Dim ids = CStr(gewerkIds).Split(","c).Select(Function(x) CInt(x.Trim)).ToList
            Dim r = Selected.Where(Function(g) ids.Contains(g.GewerkID)).Select(Function(g) g.RKVId).ToArray
            Return If(r.Length = 0, Nothing, r)
        End Function
        Private Shared Function SqlIn(ByVal ids As IEnumerable(Of String)) As String
            If ids Is Nothing OrElse Not ids.Any Then Return ""
            Return "'" & Join(ids.Distinct.ToArray, "','") & "'"
        End Function
        Private Shared Function Arr(ByVal ids As IEnumerable(Of String)) As String()
            Dim r = ids.Where(Function(x) Not String.IsNullOrEmpty(x)).Distinct.ToArray
            Return If(r.Length = 0, Nothing, r)
        End Function

        Public Shared Function GetRKVIds_FromCurrentSel_ByGewerkIDArray(ByVal gewerkIds As Object) As String()
            Return ByGewerk(gewerkIds)
        End Function
        Public Shared Function GetRKVIds_FromCurrentSel_SQLInByGewerkID(ByVal gewerkIds As Object) As String
            Return SqlIn(ByGewerk(gewerkIds))
        End Function
        ''' <summary>Selected elements by layer name ("TÜREN", "FENSTERFLAECHE").</summary>
        Public Shared Function GetRKVIds_FromCurrentSel_SQLIn(ByVal layer As String) As String
            Select Case layer.ToUpper
                Case "TÜREN" : Return SqlIn(ByGewerk(47))
                Case "FENSTERFLAECHE" : Return SqlIn(ByGewerk(46))
                Case Else : Return ""
            End Select
        End Function
        Public Shared Function GetFloorIds_FromROOMs_Arr(Optional ByVal doc As XMLDoc = Nothing) As String()
            Return Arr(Rooms(If(doc, XMLDoc.CurrentXMLDoc)).Select(Function(g) g.FloorId))
        End Function
        Public Shared Function GetFloorIds_FromROOMs_SQLIn(Optional ByVal doc As XMLDoc = Nothing) As String
            Return SqlIn(GetFloorIds_FromROOMs_Arr(doc))
        End Function
        Public Shared Function GetLiegIds_FromROOMs_Arr(Optional ByVal doc As XMLDoc = Nothing) As String()
            Return Arr(Rooms(If(doc, XMLDoc.CurrentXMLDoc)).Select(Function(g) g.LiegId))
        End Function
        Public Shared Function GetObjIds_FromROOMs_Arr(Optional ByVal doc As XMLDoc = Nothing) As String()
            Return Arr(Rooms(If(doc, XMLDoc.CurrentXMLDoc)).Select(Function(g) g.ObjId))
        End Function
    End Class
End Namespace

Namespace TORTERIO.RKVView.CommonUIControls.Tools
    ''' <summary>The host's grid service: registered grids copy their cells with headers; Fill binds the data.</summary>
    Public Class DataGridViewServiceProvider
        Public Shared Sub Register(ByVal dg As DataGridView)
            dg.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        End Sub
        Public Shared Sub Fill(ByVal dg As DataGridView, ByVal source As Object)
            dg.DataSource = source
        End Sub
    End Class
End Namespace
