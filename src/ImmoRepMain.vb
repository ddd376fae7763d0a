' Shows the property and object ids of the active project's data source in a grid inside a plug-in
' container form, with location, a required flag and one column per recent quarter counting closed
' inventory entries, while a detail control shows the selected entry. Loading runs
' InitializeControlState, CheckDataSource, LoadHeader, ApplyRights and LoadData in that order;
' LoadData fills m_ObjList, rebuilds the filter menu, sets the required flags, adds quarter
' columns and binds the grid through FillList. m_ObjList, m_datasource and m_SecPolicy are shared
' by all handlers, and m_EventsEnabled keeps the selection handler quiet while the grid is
' rebound. Ticking the required column saves or deletes a PM task, and HandlePMEvents then creates
' or aborts submission events; the shared helpers at the end make the same checks without an
' instance. Report windows opened from the header are kept in m_ReportWindows so they can be
' arranged, minimized, restored and closed together.
Imports TORTERIO.XMLStructure, TORTERIO.BLL, TORTERIO.BLL.DRARALIO, TORTERIO.PlugInLib, TORTERIO.PlugInLib.PlugInLIBDef, TORTERIO.RKVView.CommonUIControls.Tools, TORTERIO.SessionService


<TORTERIO.PlugInLib.PlugInInfoAttribute("Immobilienberichte", False, "Immobilienberichte", False, "", True), TORTERIO.PlugInLib.SecurityInfoAttribute(New String() {"ImmoReports"})>
Partial Public Class ImmoRepMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    Private m_SelectedGraphNode As TORTERIOGraphNode = Nothing  'RKV-Id des gewählten Elements
    ''' <summary>
    ''' Gate for dgInv_SelectionChanged; Load, DetailDataChanged and trkYear_Scroll set it to False
    ''' around rebinds and column rebuilds, so the detail control is not asked to load rows while
    ''' the grid changes.
    ''' </summary>
    Private m_EventsEnabled As Boolean = True
    ''' <summary>
    ''' Nothing whenever the active project has no data source under the configured name; LoadData
    ''' then returns at once and the no-data-source panel is shown.
    ''' </summary>
    Private m_datasource As TORTERIODataSource
    ''' <summary>
    ''' Read once in the constructor. AllowWrite together with a GroupLevel of 100 or less allows
    ''' editing the required flag; AllowRead with a GroupLevel above 100 makes LoadData and the
    ''' report data check each row's own policy.
    ''' </summary>
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_Header As ucHeader
    ''' <summary>
    ''' Holds the columns of the LoadData query plus the Integer colQuartal_ columns that
    ''' CreateRefreshYearColumns adds after every load.
    ''' </summary>
    Private m_ObjList As System.Data.DataTable  'Datentabelle enthält Liste der gemappten Räume/Flächen
    Private m_Detail As ucInventarUebersicht
    ''' <summary>
    ''' Shared across instances, so the manager of the most recently created or loaded instance is
    ''' the one PManager returns.
    ''' </summary>
    Private Shared m_PManager As TORTERIO.PlugInLib.PlugInManager
    ''' <summary>
    ''' One key used three ways: for the security policy lookups, as the provider name of PM events,
    ''' and by the shared submission helpers.
    ''' </summary>
    Public Const ProvidedName As String = "ImmoReports"
    ''' <summary>
    ''' PMTaskRange and PMTaskTask together identify the PM task whose existence marks an id as
    ''' required, both in the LoadData query and in the PMClient calls.
    ''' </summary>
    Public Const PMTaskRange As String = "LIGINV"
    Public Const PMTaskTask As String = "Required"
    Public Const PMTaskValue As String = "Required"
    ''' <summary>
    ''' Event type name of the submission events that HandlePMEvents and CloseSubmission create for
    ''' a quarter.
    ''' </summary>
    Public Const PMSubmissionRequired As String = "Submission"
    ''' <summary>
    ''' Open report windows keyed by their own ID; an entry is added before the window is shown and
    ''' removed in ReportFormClosing.
    ''' </summary>
    Private m_ReportWindows As New Dictionary(Of Guid, FReports)

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' The policy is resolved once per instance, so later rights changes only take effect in a
        ' new instance.
        m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedName)
        ' Fills the shared field early; Load assigns it again from the same property.
        m_PManager = PlugInManager
        ' Lets other plug-ins request navigation through the session key "VELDEZAInv_ShowQuartal".
        AddHandler TORTERIO.SessionService.SessionValueChanged, AddressOf OnSessionValueChanged
    End Sub

    ''' <summary>
    ''' Order matters: m_datasource must be set by CheckDataSource before LoadData, and m_Detail is
    ''' created last, which is why the selection events stay off while LoadData binds the grid.
    ''' </summary>
    Public Sub VELDEZAMan_OnLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitializeControlState()
        m_PManager = PlugInManager
        '****************************************************************************************************
        'Codeblock zum Auffangen des FormClosing Events von der Parent Form
        '****************************************************************************************************
        AddHandler ContainerForm.FormClosing, AddressOf Me.ContainerFormClosing
        '****************************************************************************************************
        'Ende des Codeblocks
        '****************************************************************************************************
        AddHandler XMLProject.ActiveProjectChanged, AddressOf Me.ActiveProjectChanged
        ' Also decides whether the grid or the no-data-source notice is visible.
        CheckDataSource()
        LoadHeader()
        ' Runs after the designer columns exist, because it sets colRequired read-only by name.
        ApplyRights()

        ' Selection events stay off while the grid is bound, because m_Detail is only created below
        ' and dgInv_SelectionChanged uses it.
        m_EventsEnabled = False
        LoadData()
        m_EventsEnabled = True

        ' Receives the current data source, which may be Nothing, and the same rights that gate
        ' the required column here.
        m_Detail = New ucInventarUebersicht(m_datasource, m_SecPolicy.AllowWrite, m_SecPolicy.GroupLevel)
        Me.splMain.Panel2.Controls.Add(m_Detail)
        m_Detail.Dock = DockStyle.Fill
        AddHandler m_Detail.DataChanged, AddressOf DetailDataChanged
        ' Calling the scroll handler directly sets the year label and reruns
        ' CreateRefreshYearColumns, which does nothing while dgInv has no DataSource, so quarter
        ' columns appear once the grid is bound.
        trkYear_Scroll(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The reports button is shown only with read rights; help and report clicks are routed to
    ''' cmdHelp_Click and Reports_Click.
    ''' </summary>
    Private Sub LoadHeader()
        m_Header = New ucHeader
        Me.panTop.Controls.Add(m_Header)
        m_Header.Title = "VELDEZA Inventarisierung"
        m_Header.ShowReports = m_SecPolicy.AllowRead
        m_Header.ShowHelp = True
        AddHandler m_Header.HelpClicked, AddressOf cmdHelp_Click
        AddHandler m_Header.ReportClicked, AddressOf Reports_Click
        m_Header.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Looks up the data source named in My.Settings.DataSource on the active project and switches
    ''' the UI between the list and the notice panel accordingly.
    ''' </summary>
    Private Sub CheckDataSource()
        If Not TORTERIO.XMLStructure.XMLProject.ActiveProject Is Nothing AndAlso _
           Not TORTERIO.XMLStructure.XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource) Is Nothing Then
            Me.tabMain.Enabled = True
            Me.panNoDataSource.Visible = False
            dgInv.Visible = True
            m_datasource = TORTERIO.XMLStructure.XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)
            If Not TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing AndAlso _
               Not TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                ' Forwards the current drawing selection; SelectedGraphElementsChanged has an
                ' empty body in this class.
                SelectedGraphElementsChanged(TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects)
            End If
        Else
            Me.tabMain.Enabled = False
            Me.panNoDataSource.Visible = True
            dgInv.Visible = False
            ' Clearing the field makes LoadData return without querying.
            m_datasource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Example: write rights with GroupLevel 50 keep the filter check box and required column
    ''' editable; GroupLevel 150 or no write right disables the check box and makes the column
    ''' read-only, which dgInv_CellContentClick also checks before touching tasks.
    ''' </summary>
    Private Sub ApplyRights()
        If m_SecPolicy.GroupLevel <= 100 AndAlso m_SecPolicy.AllowWrite Then
            Me.chkRequiredFilter.Enabled = True
        Else
            Me.chkRequiredFilter.Enabled = False
            ' A read-only column keeps the check box from being edited in the grid.
            dgInv.Columns("colRequired").ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Hier wird der Grundzustand eingestellt.
    ''' Wird beim Initialisieren aufgerufen und wenn ein Projekt geschlossen wird
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeControlState()
        ' Layout is suspended so the panel moves below cause one layout pass when ResumeLayout
        ' runs.
        Me.SuspendLayout()
        Me.ContainerFormMenu.Visible = False
        ' The container form gets this control's minimum size plus 10 pixels of width and 30 of
        ' height.
        Me.ContainerForm.MinimumSize = New Size(MinimumSize.Width + 10, MinimumSize.Height + 30)
        Me.ContainerForm.Icon = System.Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)
        ' With auto-generation off, only the designer columns and the quarter columns built in
        ' code are shown, whatever columns the query returns.
        Me.dgInv.AutoGenerateColumns = False
        ' Registered before any Fill call, which goes through the same provider.
        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgInv)
        Me.tabMain.Visible = False

        Me.panNoDataSource.Visible = False
        ' Both panels are moved into panMain; panList fills it, panNoDataSource is centred by the
        ' Resize handler.
        Me.panMain.Controls.Add(Me.panNoDataSource)
        Me.panMain.Controls.Add(Me.panList)

        Me.panList.Dock = DockStyle.Fill
        Me.ResumeLayout(True)
        ' Sized after ResumeLayout so panMain reaches the right and bottom edges of this control.
        Me.panMain.Width = Me.Width - Me.panMain.Left
        Me.panMain.Height = Me.Height - Me.panMain.Top
    End Sub

    Private Sub ContainerFormClosing(Sender As Object, e As FormClosingEventArgs)

    End Sub

    Private Sub ActiveProjectChanged(sender As Object, e As ActiveProjectChangedEventArgs)
        ' Must run first so m_datasource points to the new project's source, or is Nothing.
        CheckDataSource()
        ' The list and the detail are read again from the new project's data source.
        m_Detail.m_ds = m_datasource
        LoadData()
    End Sub

    Public Overrides Sub SelectedGraphElementsChanged(ByVal Elements As TORTERIO.TORTERIOCollections.TORTERIOHashArrayList)
    End Sub

    Private Sub ImmoRepMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Centres the notice horizontally in panMain and vertically against tpLiegList; the halves
        ' are Doubles that are converted to Integer when the Point is built.
        Me.panNoDataSource.Location = New Point((Me.panMain.Width / 2) - (Me.panNoDataSource.Width / 2), (Me.tpLiegList.Height / 2) - (Me.panNoDataSource.Height / 2))
    End Sub

    ''' <summary>
    ''' Laden der Grunddaten. Hier die kompletten Rauminformationen laden
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadData()
        ' Without a data source the notice of CheckDataSource shows instead.
        If m_datasource Is Nothing Then Exit Sub
        ' The union gives one row per property id and one per object id, the latter built as
        ' property id, a dash and the object id; UNION also drops duplicate ids.
        Try
            Dim sQuery As String = ""

            'folgende spalten werden zurzeit übernommen:
            sQuery &= "select 0 as [selected],uni.rkv_id,liegx.objekttyp, isnull(lieg.wirtschaftskoerper,'') + IsNull(obj.bez,'') + ', ' + " & vbCrLf
            sQuery &= "LTrim(RTrim(IsNull(lieg.strasse,'') + IsNull(obj.strasse,'') + ' ' +" & vbCrLf
            sQuery &= "IsNull(lieg.hausnr,'') + IsNull(obj.hausnr,'') + " & vbCrLf
            sQuery &= "case when Len(lieg.ort)>0 then ', ' + IsNull(lieg.plz,'') + ' ' + isnull(lieg.ort,'') else '' end)) as standort, task.value," & vbCrLf
            ' required is 1 when a matching t_pm_task row exists; the loop further down overwrites
            ' it with the answer of PMClient.TaskExists.
            sQuery &= "case when task.id is null then 0 else 1 end as required, task.id as taskid" & vbCrLf
            sQuery &= "from " & vbCrLf
            sQuery &= "(	select liegid as rkv_id from t_liegenschaft" & vbCrLf
            sQuery &= "		union" & vbCrLf
            sQuery &= "		select liegid +'-' + [objid] as rkv_id from t_objekt" & vbCrLf
            sQuery &= ") as uni" & vbCrLf
            sQuery &= "left join t_liegenschaft as lieg on uni.rkv_id=lieg.liegid" & vbCrLf
            ' The first six characters of an object id pick its parent property, so objekttyp is
            ' filled for object rows too; for an id such as 100001-002 the parent is 100001.
            sQuery &= "left join t_liegenschaft as liegX on left(uni.rkv_id,6)=liegx.liegid" & vbCrLf
            sQuery &= "left join t_objekt as obj on uni.rkv_id=(obj.liegid + '-' + obj.objid)" & vbCrLf
            ' The task constants are written into the SQL as string literals.
            sQuery &= "left join t_pm_task as task on uni.rkv_id = task.rkv_id and '" & PMTaskRange & "'=task.range and '" & PMTaskTask & "'=task.task" & vbCrLf
            sQuery &= "order by uni.rkv_id"
            ' Replaces the whole table, so quarter columns from an earlier load are gone and must
            ' be rebuilt by CreateRefreshYearColumns below.
            m_ObjList = m_datasource.RunQuery(sQuery)
            '*************************************************
            'Rechte prüfen
            '*************************************************
            If m_SecPolicy.AllowRead = False OrElse m_SecPolicy.GroupLevel > 100 Then
                If m_SecPolicy.AllowRead = True Then
                    ' Rows are collected first and removed after the loop, because removing from
                    ' Rows during For Each breaks the enumeration.
                    Dim toRemove As New ArrayList
                    For Each objRow As DataRow In m_ObjList.Rows
                        Try
                            ' A lookup that throws is swallowed, so that row stays in the list.
                            Dim objSecPolicy As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, objRow("RKV_ID"))
                            If objSecPolicy.AllowRead = False Then
                                toRemove.Add(objRow)
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                    For Each dr As DataRow In toRemove
                        m_ObjList.Rows.Remove(dr)
                    Next
                End If
            End If
            '*************************************************
            'Ende Rechteprüfung
            '*************************************************

            ' The column items after "Alle Felder" are built anew on each load.
            Do While cmnuFilter.Items.Count > cmnuFilter.Items.IndexOf(mnuAllCells) + 1
                cmnuFilter.Items.RemoveAt(cmnuFilter.Items.Count - 1)
            Loop
            ' One checkable, initially checked item per grid column; built before
            ' CreateRefreshYearColumns runs, so it lists the quarter columns the grid had before
            ' this load.
            For Each ColumnI As System.Windows.Forms.DataGridViewColumn In dgInv.Columns
                With CType(cmnuFilter.Items.Add(ColumnI.HeaderText), ToolStripMenuItem)
                    .CheckOnClick = True
                    .Checked = True
                End With
            Next

            'Tasks setzen
            For Each r As DataRow In m_ObjList.Rows
                ' One TaskExists call per row; a non-Nothing result means the task exists and the
                ' row is marked 1.
                r("Required") = If(TORTERIO.PM.Runtime.ClientInterface.PMClient.TaskExists(m_datasource, r("rkv_id"), PMTaskRange, PMTaskTask) IsNot Nothing, 1, 0)
            Next

            '1. Quartals-Spalten ablegen
            CreateRefreshYearColumns()

            'Inhalt der Liste anzeigen
            FillList(txtFilter.Text, mnuOpLike.Checked)
        Catch ex As Exception
            ' On failure m_ObjList may already hold the new query result without quarter columns
            ' or filtering.
            MsgBox("Fehler beim Laden der Daten!" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter from the search text and the required check box. Example: text
    ''' Berlin with Like gives "rkv_id Like '*Berlin*' OR standort Like '*Berlin*' OR ...", one part
    ''' per String column, which is then trimmed and wrapped in parentheses.
    ''' </summary>
    Private Sub FillList(Optional ByVal Filter As String = "", Optional ByVal CompareLike As Boolean = True)
        Dim sFilter As String
        ' AndAlso binds tighter than OrElse: filtering happens when real search text was typed, or
        ' when the required box is checked regardless of the text.
        If Filter <> String.Empty AndAlso Filter <> My.Resources.strFilterBox OrElse chkRequiredFilter.Checked Then
            'Filter für alle Spalten erstellen
            sFilter = ""
            'sFilter für Textfilter aufbauen
            If Filter <> My.Resources.strFilterBox AndAlso Filter <> String.Empty Then
                For Each dc As DataColumn In m_ObjList.Columns
                    ' Quarter count columns are never searched.
                    If Not dc.ColumnName Like "colQuartal*" Then
                        ' Only String columns take text comparisons; other types are compared only
                        ' when the text is numeric.
                        If dc.DataType.FullName = GetType(String).FullName Then
                            'String Spalte
                            If CompareLike Then
                                ' Wildcards and brackets are put in brackets and single quotes
                                ' doubled, so the search text stays a literal in the DataView
                                ' expression.
                                sFilter &= dc.ColumnName & " Like '*" & System.Text.RegularExpressions.Regex.Replace(Filter, "[\[\]*%]", "[$0]").Replace("'", "''") & "*' OR "
                            Else
                                ' Without Like the whole column value must equal the text.
                                sFilter &= dc.ColumnName & " ='" & Filter.Replace("'", "''") & "' OR "
                            End If
                        Else
                            ' Example: "12,5" becomes "12.5" and then 12.5; "-3" loses its minus
                            ' and becomes 3; Val reads "1.1.2026" only up to its second dot,
                            ' giving 1.1.
                            If IsNumeric(Filter) Then
                                'Integer Spalten (schließt auch floats und decimals ein
                                ' IsNumeric follows the user's culture ("1.1.2026" passes in
                                ' German), so the number is written as the expression reads it.
                                sFilter &= dc.ColumnName & " =" & Val(Filter.Replace(",", ".").Replace("-", "")).ToString(Globalization.CultureInfo.InvariantCulture) & " OR "
                            End If
                        End If
                    End If
                Next

                If sFilter <> String.Empty Then 'dann wurde wenigstens eine Spalte gefunden, die die Suche ermöglicht
                    ' Cuts the final "OR " (three characters); the trailing space left before it
                    ' does not change the expression.
                    sFilter = sFilter.Substring(0, sFilter.Length - 3)
                    sFilter = " (" & sFilter & ") "
                End If
            End If

            ' Combined example: " (standort Like '*x*' ) AND  Required <> 0 "; with no search text
            ' only the required part remains.
            Dim sFilter_Base As String = ""
            If chkRequiredFilter.Checked Then
                sFilter_Base = " Required <> 0 "
            End If

            If sFilter_Base <> String.Empty Then
                If sFilter <> String.Empty Then
                    'sFilter_Base dann mit AND anhängen
                    sFilter &= " AND " & sFilter_Base
                Else
                    sFilter = sFilter_Base
                End If
            End If

            ' When no part could be built the grid keeps its previous content and only the label
            ' changes.
            If sFilter <> String.Empty AndAlso m_ObjList IsNot Nothing Then
                ' Only current rows are shown, so rows deleted through the grid stay hidden until
                ' mnuUncutLines_Click restores them.
                Dim DView As New DataView(m_ObjList, sFilter, "", DataViewRowState.CurrentRows)
                DataGridViewServiceProvider.Fill(dgInv, DView)
                lblFilter.Text = "Anzahl: " & DView.Count
            Else
                lblFilter.Text = "keine Daten gefunden!"
            End If
        Else
            ' Without any filter the table itself is bound, which CreateRefreshYearColumns later
            ' tells apart from a DataView.
            DataGridViewServiceProvider.Fill(dgInv, m_ObjList)
            lblFilter.Text = "Anzahl: " & m_ObjList.Rows.Count
        End If

    End Sub

    Private Sub PublishInfo(ByVal dt As DataTable)
    End Sub

    ''' <summary>
    ''' Fügt Spalten hinzu, falls neue Jahre/Quartale gefunden wurden
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateRefreshYearColumns()

        ' Window of years: with trkYear at 2, jahr runs from the current year minus 2 to the
        ' current year plus 1, and only closed entries count.
        Try
            'baue für jedes relevante Quartal eine Spalte ein
            If dgInv.DataSource IsNot Nothing Then
                ' Labels have the form year-quarter and sort descending as text, so the newest
                ' quarter comes first.
                Dim sSQL As String = "select convert(nvarchar,jahr) + '-' + convert(nvarchar,quartal) as Quartal from T_LIEGENSCHAFT_INVENTARISIERUNG" & vbCrLf
                sSQL += "WHERE isnull(abschluss,0)<>0 and jahr >=" & Now.Year - trkYear.Value & " and jahr <=" & Now.Year + 1 & vbCrLf
                sSQL += "group by convert(nvarchar,jahr) + '-' + convert(nvarchar,quartal)" & vbCrLf
                sSQL += "order by convert(nvarchar,jahr) + '-' + convert(nvarchar,quartal) desc" & vbCrLf
                Dim Dt As DataTable = m_datasource.RunQuery(sSQL)

                'Alte Spalten entfernen
                For i As Integer = dgInv.Columns.Count - 1 To 0 Step -1
                    If dgInv.Columns(i).Name Like "colYear*" Then
                        dgInv.Columns.RemoveAt(i)
                    End If
                Next
                For i As Integer = m_ObjList.Columns.Count - 1 To 0 Step -1
                    If m_ObjList.Columns(i).ColumnName Like "colQuartal*" Then
                        m_ObjList.Columns.RemoveAt(i)
                    End If
                Next
                For Each QuartalsRow As DataRow In Dt.Rows
                    Dim newDatagridViewCol As New DataGridViewTextBoxColumn
                    ' Grid columns use the colYear prefix and data columns the colQuartal_ prefix;
                    ' the removal loops above rely on these prefixes.
                    newDatagridViewCol.Name = "colYear" & QuartalsRow("Quartal").ToString
                    ' The "colQuartal_" + "year-quarter" name must match the DataColumn added below
                    ' and the key built from the counts. Otherwise the counts land nowhere.
                    newDatagridViewCol.DataPropertyName = "colQuartal_" & QuartalsRow("Quartal")
                    newDatagridViewCol.Width = 60
                    newDatagridViewCol.HeaderText = QuartalsRow("Quartal")
                    newDatagridViewCol.ReadOnly = True

                    ' Inserting at Count - 1 each time keeps the descending order and places all
                    ' quarter columns just before the grid's last column.
                    dgInv.Columns.Insert(dgInv.Columns.Count - 1, newDatagridViewCol)
                    ' Integer with a DBNull default, so a quarter without closed entries shows an
                    ' empty cell rather than 0.
                    Dim QuartalColumn As New DataColumn(newDatagridViewCol.DataPropertyName, GetType(Integer))
                    QuartalColumn.DefaultValue = System.DBNull.Value
                    m_ObjList.Columns.Add(QuartalColumn)
                Next

                'ziehe dann die inventarisierten Objekte ein und zeige an, was inventarisiert wurde
                sSQL = "select count(liegid) as anz,liegid,jahr,quartal from T_LIEGENSCHAFT_INVENTARISIERUNG" & vbCrLf
                ' Counts closed entries per LIEGID, year and quarter over the same window used for
                ' the columns, so every count finds its column.
                sSQL += "WHERE isnull(abschluss,0)<>0 and jahr >=" & Now.Year - trkYear.Value & " and jahr <=" & Now.Year + 1 & " and abschluss <> 0" & vbCrLf
                sSQL += "group by liegid,jahr,quartal"
                Dim InvObjects As DataTable = m_datasource.RunQuery(sSQL)

                Dim DView As DataView = Nothing
                ' The view in use is taken from the grid binding: the table's DefaultView when the
                ' table is bound, or the filtered DataView from FillList.
                If TypeOf dgInv.DataSource Is DataTable Then
                    DView = m_ObjList.DefaultView
                ElseIf TypeOf dgInv.DataSource Is DataView Then
                    DView = CType(dgInv.DataSource, DataView)
                End If
                Dim CurrentSort As String = ""
                If DView IsNot Nothing Then CurrentSort = DView.Sort
                ' The sort is cleared while counts are written, so edited rows do not move inside
                ' the view. The previous sort is restored afterwards.
                DView.Sort = ""
                ' Id lookups become dictionary hits; when an id appears twice, the first row gets
                ' the counts.
                Dim RowsCache As New Dictionary(Of String, DataRow)
                For Each rowI As DataRow In m_ObjList.Rows
                    If Not RowsCache.ContainsKey(rowI("RKV_ID")) Then
                        RowsCache.Add(rowI("RKV_ID"), rowI)
                    End If
                Next
                For Each RecordI As DataRow In InvObjects.Rows
                    Dim RKVId As String = RecordI("LIEGID")
                    ' Property entries are stored with a -000 suffix, so 100001-000 becomes 100001
                    ' and matches the list row.
                    RKVId = RKVId.Replace("-000", "")
                    If RowsCache.ContainsKey(RKVId) Then
                        Dim ListRow As DataRow = RowsCache(RKVId)
                        ListRow.BeginEdit()
                        ' Example: JAHR of the current year and QUARTAL 3 write anz into the
                        ' column named colQuartal_ plus that year, a dash and 3.
                        ListRow("colQuartal_" & RecordI("Jahr") & "-" & RecordI("Quartal")) = RecordI("anz")
                        ListRow.EndEdit()
                    End If
                Next
                ' Restores the sort that was active before the counts were written.
                DView.Sort = CurrentSort
            End If
        Catch ex As Exception
            MsgBox("Fehler beim aggregieren der Quartale!" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the detail control after its data changed, so the quarter counts are recounted.
    ''' </summary>
    Private Sub DetailDataChanged(sender As Object, e As EventArgs)
        m_EventsEnabled = False
        CreateRefreshYearColumns()
        m_EventsEnabled = True
    End Sub

    Private Sub trkYear_Scroll(sender As Object, e As EventArgs) Handles trkYear.Scroll
        m_EventsEnabled = False
        ' The label shows the first year of the window, the current year minus the slider value.
        lblJahr.Text = "von Jahr " & Now.Year - trkYear.Value
        CreateRefreshYearColumns()
        m_EventsEnabled = True
    End Sub

    ''' <summary>
    ''' Toggles the required flag for the clicked row: an empty or 0 value becomes 1 and saves the
    ''' PM task under the current user, anything else becomes 0 and deletes it.
    ''' </summary>
    Private Sub dgInv_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgInv.CellContentClick
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso
           e.ColumnIndex = colRequired.Index AndAlso Not colRequired.ReadOnly Then
            Dim rFacility As DataRowView = dgInv.Rows(e.RowIndex).DataBoundItem
            If IsDBNull(rFacility("Required")) OrElse rFacility("Required") = 0 Then
                rFacility("Required") = 1
                TORTERIO.PM.Runtime.ClientInterface.PMClient.SaveTask(m_datasource, rFacility("rkv_id"), PMTaskRange, PMTaskTask, DRARALIOSecurityProvider.CurrentUser.ID)
            Else
                rFacility("Required") = 0
                TORTERIO.PM.Runtime.ClientInterface.PMClient.DeleteTask(m_datasource, rFacility("rkv_id"), PMTaskRange, PMTaskTask)
            End If
            ' Brings the submission events in line with the task just saved or deleted.
            HandlePMEvents(rFacility("rkv_id"))
        End If
    End Sub

    Private Sub dgInv_SelectionChanged(sender As Object, e As EventArgs) Handles dgInv.SelectionChanged
        If m_EventsEnabled Then
            If dgInv.SelectedRows.Count > 0 Then
                ' Only the first selected row drives the detail control.
                Dim rFacility As DataRowView = dgInv.SelectedRows(0).DataBoundItem
                m_Detail.Visible = True
                m_Detail.SelectLiegObj(rFacility("RKV_Id"))
            Else
                m_Detail.Visible = False
            End If
        End If
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Berechtigungen
        'Liegenschaften kann man nicht löschen!!!
    End Sub

    Private Sub mnuNew_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Berechtigungen
        'Liegenschaften kann man nur Anlegen!!!
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        SelectRows(1)
    End Sub

    Private Sub mnuDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeselectAll.Click
        SelectRows(0)
    End Sub

    Private Sub mnuInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInvert.Click
        SelectRows(2)
    End Sub

    ''' <summary>
    ''' Selected takes 0 for none, 1 for all and 2 for invert; inverting turns 0 into 1 and every
    ''' other value into 0.
    ''' </summary>
    Private Sub SelectRows(ByVal Selected As Integer)
        ' Commits a pending check box edit so the loop reads the current values.
        dgInv.EndEdit()
        For Each r As DataGridViewRow In dgInv.Rows
            Dim view As DataRowView = r.DataBoundItem
            ' DBNull is set to 0 first so the inverting comparison has a value.
            If IsDBNull(view("SELECTED")) Then view("SELECTED") = 0
            If Selected = 0 Then
                'Nichts anklicken
                view("SELECTED") = False
            ElseIf Selected = 1 Then
                'Alles anklicken
                view("SELECTED") = True
            ElseIf Selected = 2 Then
                'invertiren
                view("SELECTED") = IIf(view("SELECTED") = 0, 1, 0)
            End If
        Next
        ' Marks the toggles as unchanged so the selection column leaves no pending changes in
        ' m_ObjList.
        m_ObjList.AcceptChanges()
    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        ' The placeholder text from My.Resources.strFilterBox is never used as a filter; every
        ' other change refilters immediately.
        If txtFilter.Text <> My.Resources.strFilterBox Then
            txtFilter.ForeColor = Color.Black
            FillList(txtFilter.Text, mnuOpLike.Checked)
        End If
    End Sub

    Private Sub txtFilter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.Enter
        ' On entry the placeholder is cleared; the TextChanged this raises is an empty filter and
        ' shows the whole list unless the required box is checked.
        If txtFilter.Text = My.Resources.strFilterBox Then
            txtFilter.ForeColor = Color.Gray
            txtFilter.SelectionStart = 1
            txtFilter.SelectionLength = 0
            txtFilter.Text = ""
        Else
            txtFilter.ForeColor = IIf(txtFilter.Text.Length > 0, Color.Black, Color.Gray)
        End If
    End Sub

    Private Sub txtFilter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.Leave
        txtFilter.ForeColor = Color.Gray
        txtFilter.BackColor = Color.White
        ' An empty box gets the placeholder back; the TextChanged this raises is ignored because
        ' the text equals the placeholder.
        If txtFilter.Text.Length = 0 Then
            txtFilter.Text = My.Resources.strFilterBox
        End If
    End Sub

    Private Sub picFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picFilter.Click
        ' LoadData reruns the query, rights check and quarter columns before the list is filtered
        ' again.
        LoadData() 'ohne laden zeigt die Codeline selektierung des anderen Felds 
        FillList(txtFilter.Text, mnuOpLike.Checked)
    End Sub

    Private Sub chkRequiredFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRequiredFilter.Click
        ' The placeholder is treated as no search text while the required filter is applied or
        ' removed.
        If txtFilter.Text <> My.Resources.strFilterBox Then
            FillList(txtFilter.Text, mnuOpLike.Checked)
        Else
            FillList("", True)
        End If
    End Sub

    Public Overrides Sub GraphDocChanged(ByVal GraphDoc As TORTERIO.TORTERIO2DEngine.TORTERIODocuments.ISHGDocument)
    End Sub

    ''' <summary>
    ''' Initialisieren der Steuerelemente wenn sie Neuaufgesetzt werden müssen
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub InitializeContainerForm()
    End Sub

    Public Overrides Function InitializePlugIn(ByVal GraphDoc As TORTERIO.TORTERIO2DEngine.TORTERIODocuments.ISHGDocument, ByVal CurrXMLDoc As TORTERIO.XMLStructure.XMLDocument.XMLDoc) As Boolean

    End Function

    Public Overrides Function ShutDownPlugIn() As Boolean
        ' Always agrees to the shutdown.
        Return True 'Abfrage ob Grappa Shutdown der Plugins ausführen soll
    End Function

    ''' <summary>
    ''' Wird beim Ändern der XMLDoc aufgerufen wenn CurXMLDoc ungleich ist
    ''' </summary>
    ''' <param name="CurrXMLDoc"></param>
    ''' <remarks></remarks>
    Public Overrides Sub XMLDocChanged(ByVal CurrXMLDoc As TORTERIO.XMLStructure.XMLDocument.XMLDoc)

    End Sub

    ''' <summary>
    ''' Returns the manager stored in the shared field, so it is reachable without an instance.
    ''' </summary>
    Friend Shared ReadOnly Property PManager As TORTERIO.PlugInLib.PlugInManager
        Get
            Return m_PManager
        End Get
    End Property
    Private Sub Reports_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The single reporting property is passed to FReports as given.
            Dim reportingProperty() As String = {"000000-000-000"}
            Dim selectedObjects As String = ""
            Dim rkvids As String = ""
            ' "-1" stands for no inventory ids. After the window is shown it also decides whether
            ' the quarterly report is run directly.
            Dim invIds As String = "-1"
            dgInv.EndEdit()

            ' Example: checked rows A and B give 'A','B'; quotes inside an id are doubled so the
            ' list stays valid SQL text.
            For Each r As DataGridViewRow In dgInv.Rows
                If Not IsDBNull(r.Cells(colSelected.Name).Value) AndAlso r.Cells(colSelected.Name).Value <> 0 Then
                    rkvids &= "'" & Convert.ToString(r.Cells(colRKVId.Name).Value).Replace("'", "''") & "',"
                End If
            Next
            rkvids = rkvids.TrimEnd(",")
            If rkvids <> String.Empty Then
                ' LIEGID is compared without its -000 suffix so property entries match; the ids
                ' are joined with commas, and no match gives an empty string, reset to -1 below.
                invIds = Join(m_datasource.RunQuery("SELECT ID FROM T_LIEGENSCHAFT_INVENTARISIERUNG WHERE Replace(LIEGID,'-000','') in (" & rkvids & ")").AsEnumerable.Select(Function(row) row("ID")).ToArray, ",") & ""
                If invIds = String.Empty Then invIds = "-1"
            End If

            '------------------------------------
            'NEU: FReports()
            '------------------------------------
            Dim PluginReportPath As String = TORTERIO.PlugInLib.PlugInManager.ReportsPath
            ' Opens the report form in designer style with temp-file output, using the data
            ' source's connection and the current user's name.
            Dim RepUI As New FReports(PluginReportPath, "IMOREP", _
                                      reportingProperty, m_datasource.Connection, selectedObjects, DRARALIOSecurityProvider.CurrentUser.Name, ReportWindowStyle.Designer, EnumReportAusgabe.TempFile)
            RepUI.Filter = FReports.FilterScope.scopSecurity + FReports.FilterScope.scopJahr + FReports.FilterScope.scopQuartal

            ' Each window's events point back to this control, which holds the window list they
            ' act on.
            AddHandler RepUI.FormClosing, AddressOf ReportFormClosing
            AddHandler RepUI.ArrangeReportWindows, AddressOf ArrangeReportWindows
            AddHandler RepUI.MinimizeReportWindows, AddressOf MinimizeWindows
            AddHandler RepUI.RestoreReportWindows, AddressOf RestoreWindows
            AddHandler RepUI.UpdateReportDataSetEvent, AddressOf UpdateReportReportDataSet
            'H0054
            RepUI.SQLParameters.Add("@rkvids", rkvids)
            RepUI.SQLParameters.Add("@inventarids", invIds)
            RepUI.SQLParameters.Add("@startyear", Now.Year - trkYear.Value)

            ' Registered before Show so arranging and closing already include the new window.
            m_ReportWindows.Add(RepUI.ID, RepUI)

            RepUI.StartPosition = FormStartPosition.CenterScreen
            RepUI.Show()
            ' With no checked rows, or none that have inventory entries, the quarterly report is
            ' chosen, locked and run right away.
            If rkvids = String.Empty OrElse invIds = "-1" Then
                '1.Quartalsabschlüsse


                RepUI.SelectedReport = "Quartalsabschlüsse"
                RepUI.SelectReportEnabled = False
                RepUI.RunReport()
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Berichte!" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    Private Sub UpdateReportReportDataSet(sender As Object, e As UpdateReportDataSetEventArgs)
        ' Like without wildcards is a plain comparison with the lower-cased report name; other
        ' reports pass through unchanged.
        If e.ReportName.ToLower Like "quartalsabschlüsse" Then
            ' UpdatedData refers to the same DataTable as Data, so the removals below also change
            ' e.Data.
            e.UpdatedData = e.Data

            'Entfernen der GewerkeID´s für denen der Nutzer nicht genügend Rechte hat
            If m_SecPolicy.AllowRead = False OrElse m_SecPolicy.GroupLevel > 100 Then
                If m_SecPolicy.AllowRead = True Then
                    Dim toRemove As New ArrayList
                    For Each objRow As DataRow In e.UpdatedData.Rows
                        Try
                            Dim objSecPolicy As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, objRow("RKV_ID"))
                            If objSecPolicy.AllowRead = False Then
                                toRemove.Add(objRow)
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                    For Each dr As DataRow In toRemove
                        e.UpdatedData.Rows.Remove(dr)
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drops a closing window from m_ReportWindows; any error here is swallowed so closing is never
    ''' blocked.
    ''' </summary>
    Private Sub ReportFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim ReportWindow As FReports = CType(sender, FReports)
            Dim ReportWindowId As Guid = ReportWindow.ID
            If m_ReportWindows.ContainsKey(ReportWindowId) Then
                ' Windows closed by CloseAllReportWindows carry the "IGNORE" tag. This keeps the
                ' dictionary unchanged while it is being enumerated; CloseAllReportWindows clears it
                ' afterwards.
                If ReportWindow.Tag <> "IGNORE" Then m_ReportWindows.Remove(ReportWindowId)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Tags, closes and disposes every open report window, then clears the dictionary in one step
    ''' after the loop.
    ''' </summary>
    Private Sub CloseAllReportWindows()
        Try
            For Each ReportWindow As FReports In m_ReportWindows.Values
                ReportWindow.Tag = "IGNORE"
                ReportWindow.Close()
                ReportWindow.Dispose()
            Next
            m_ReportWindows.Clear()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub UpdateReportWindows()
        ' Every open report window receives the floor ids of the current room selection as its
        ' object list and the ids of the selected NETTOFLAECHE elements as its selected objects.
        Dim FloorList() As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetFloorIds_FromROOMs_SQLIn.Split(",")
        Dim RkvList As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLIn("NETTOFLAECHE")
        For Each RepWindow As TORTERIO.BLL.DRARALIO.FReports In m_ReportWindows.Values
            RepWindow.SelectedObjects = RkvList
            RepWindow.ObjectList = FloorList
        Next
    End Sub

    ''' <summary>
    ''' Arrangieren der Report-Fenster
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ArrangeReportWindows(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Tiles all registered windows side by side on the screen of the window that asked.
        ' Example: three windows on a 1920-pixel working area are 640 wide at x 0, 640 and 1280.
        Dim currentScreen As Screen = Screen.FromHandle(CType(sender, FReports).Handle)
        Dim winWidth As Integer
        Dim winIndex As Integer
        winWidth = CInt(currentScreen.WorkingArea.Width / m_ReportWindows.Count)
        winIndex = 0
        For Each RepWindow As Form In m_ReportWindows.Values
            RepWindow.WindowState = FormWindowState.Normal
            RepWindow.Location = New System.Drawing.Point(winWidth * winIndex, 0)
            RepWindow.Size = New System.Drawing.Size(winWidth, currentScreen.WorkingArea.Height)
            winIndex += 1
        Next
    End Sub

    ''' <summary>
    ''' Verkleinern der Berichtsfenster
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MinimizeWindows(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Minimizes every registered window, not just the one that raised the event.
        For Each RepWindow As Form In m_ReportWindows.Values
            RepWindow.WindowState = FormWindowState.Minimized
        Next

    End Sub

    ''' <summary>
    ''' Wiederherstellung der Windows
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RestoreWindows(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Brings every registered window back to normal size.
        For Each RepWindow As Form In m_ReportWindows.Values
            RepWindow.WindowState = FormWindowState.Normal
        Next
    End Sub

    Private Sub dgInv_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Flips the selection cell of the clicked row and accepts the change at once, as
        ' SelectRows does.
        If e.ColumnIndex = colSelected.Index AndAlso e.RowIndex >= 0 Then
            dgInv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not dgInv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            m_ObjList.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Removes every grid row above the selected one; the loop runs backwards so indexes still to
    ''' be visited stay valid.
    ''' </summary>
    Private Sub mnuFirstLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Alle Zeilen ab sichtbar nach oben entfernen
        If dgInv.SelectedRows.Count > 0 Then
            Dim LineIndex As Integer = dgInv.SelectedRows(0).Index
            For i As Integer = dgInv.Rows.Count - 1 To 0 Step -1
                If dgInv.Rows(i).Index < LineIndex Then
                    dgInv.Rows.RemoveAt(i)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes every grid row below the selected one, in the same backward order.
    ''' </summary>
    Private Sub mnuLastLine_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Alle Zeilen ab sichtbar nach unten entfernen
        If dgInv.SelectedRows.Count > 0 Then
            Dim LineIndex As Integer = dgInv.SelectedRows(0).Index
            For i As Integer = dgInv.Rows.Count - 1 To 0 Step -1
                If dgInv.Rows(i).Index > LineIndex Then
                    dgInv.Rows.RemoveAt(i)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rows in the Deleted state are restored by rejecting their changes and then accepted, so they
    ''' show again in the current-rows view.
    ''' </summary>
    Private Sub mnuUncutLines_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Alle Zeilen wieder einblenden
        For Each ObjRow As DataRow In m_ObjList.Rows
            If ObjRow.RowState = DataRowState.Deleted Then
                ObjRow.RejectChanges()
            End If
        Next
        m_ObjList.AcceptChanges()
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs)
        ' Opens the help topic from the compiled help file through the plug-in manager.
        TORTERIO.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/LiegInventarisierung.chm::/LiegInventarisierung.htm")
    End Sub

    ''' <summary>
    ''' With the required task present, makes sure an event exists for each open submission period;
    ''' without it, every submission event of this id is aborted.
    ''' </summary>
    Private Sub HandlePMEvents(RKVId As String)

        ' Quarter of the current month: May gives (5 + 2) \ 3 = 2, December gives 14 \ 3 = 4,
        ' January gives 1.
        Dim currQuartal As Integer = (Now.Month + 2) \ 3
        Dim RequiredTask As Integer? = TORTERIO.PM.Runtime.ClientInterface.PMClient.TaskExists(m_datasource, RKVId, PMTaskRange, PMTaskTask)
        If RequiredTask IsNot Nothing Then
            ' Stored entries for this id, used to reuse an existing period and its closed state
            ' instead of a new open one.
            Dim BisherigeInv As List(Of VELDEZAInvEingabe) = GetSubmissions(RKVId)
            Dim StartJahr As Integer = Now.Year
            Dim StartQuartal As Integer = currQuartal
            Dim neueInvs As New List(Of VELDEZAInvEingabe)
            ' StartJahr and StartQuartal are the current year and quarter. Together with the
            ' checks below, the loops yield only the current quarter, for example quarter 2 in
            ' May. Widening the range means changing both the start values and the upper bound of
            ' the year loop.
            For i As Integer = StartJahr To Now.Year
                For j As Integer = StartQuartal To 4
                    If i <> StartJahr OrElse j >= StartQuartal Then
                        If i <> Now.Year OrElse j <= currQuartal Then
                            Dim bereitsVorhanden As Boolean = False
                            For Each BisherigeInvItem In BisherigeInv
                                If BisherigeInvItem.Year = i AndAlso BisherigeInvItem.Quartal = j Then
                                    bereitsVorhanden = True
                                    neueInvs.Add(BisherigeInvItem)
                                End If
                            Next
                            If Not bereitsVorhanden Then
                                neueInvs.Add(New VELDEZAInvEingabe(RKVId, i, j, False))
                            End If
                        End If
                    End If
                Next
            Next
            ' Closed periods and periods that already have an event get no new event.
            For Each CurrentInvItem As VELDEZAInvEingabe In neueInvs
                If Not CurrentInvItem.Closed Then
                    If Not EventExistsForSubmission(m_datasource, RKVId, CurrentInvItem.Year, CurrentInvItem.Quartal) Then
                        TORTERIO.PM.Runtime.ClientInterface.PMClient.CreateEvent(m_datasource, ProvidedName, PMSubmissionRequired, RKVId, CurrentInvItem, DRARALIOSecurityProvider.CurrentUser.ID)
                    End If
                End If
            Next
        Else
            ' Ending the task aborts all submission events of this id, for every period.
            Dim events As Dictionary(Of String, TORTERIO.PM.Runtime.ClientInterface.PMEvent) = TORTERIO.PM.Runtime.ClientInterface.PMClient.GetEvents(m_datasource, ProvidedName, PMSubmissionRequired, RKVId)
            For Each evtlistentry As TORTERIO.PM.Runtime.ClientInterface.PMEvent In events.Values
                TORTERIO.PM.Runtime.ClientInterface.PMClient.AbortEvent(m_datasource, evtlistentry.EventId)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the inventory entries of one id as VELDEZAInvEingabe items; a six-character property
    ''' id gets -000 appended to match the stored form, so 100001 becomes 100001-000.
    ''' </summary>
    Private Function GetSubmissions(RKVId As String) As List(Of VELDEZAInvEingabe)
        Dim lieid As String = RKVId
        If RKVId.Length = 6 Then
            lieid += "-000"
        End If
        Dim Query As String = "SELECT LIEGID,JAHR,QUARTAL,ABSCHLUSS FROM T_LIEGENSCHAFT_INVENTARISIERUNG WHERE LIEGID='" & lieid.Replace("'", "''") & "'" & vbCrLf
        ' Grouping over all selected columns drops duplicate rows.
        Query &= "GROUP BY LIEGID,JAHR,QUARTAL,ABSCHLUSS" & vbCrLf
        Query &= "ORDER BY LIEGID,JAHR,QUARTAL,ABSCHLUSS"
        Dim Tbl As DataTable = m_datasource.RunQuery(Query)
        Dim Res As New List(Of VELDEZAInvEingabe)
        For Each Row As DataRow In Tbl.Rows
            ' A missing ABSCHLUSS counts as not closed.
            Res.Add(New VELDEZAInvEingabe(RKVId, Row("JAHR"), Row("QUARTAL"), If(IsDBNull(Row("ABSCHLUSS")), False, Row("ABSCHLUSS"))))
        Next
        Return Res
    End Function

    ''' <summary>
    ''' Returns True at the first submission event of this id whose stored parameter has the
    ''' requested year and quarter; no events, or Nothing from GetEvents, give False.
    ''' </summary>
    Public Shared Function EventExistsForSubmission(ds As TORTERIODataSource, RKVId As String, Year As Integer, Quartal As Integer) As Boolean
        Dim Events As Dictionary(Of String, TORTERIO.PM.Runtime.ClientInterface.PMEvent) = TORTERIO.PM.Runtime.ClientInterface.PMClient.GetEvents(ds, ImmoRepMain.ProvidedName, ImmoRepMain.PMSubmissionRequired, RKVId)
        Dim Results As Boolean = False
        If Events IsNot Nothing Then
            For Each EventObj As TORTERIO.PM.Runtime.ClientInterface.PMEvent In Events.Values
                Dim Invitem As VELDEZAInvEingabe = TORTERIO.PM.Runtime.ClientInterface.PMClient.GetEventParam(Of VELDEZAInvEingabe)(ds, EventObj.EventId)
                ' Events without a readable VELDEZAInvEingabe parameter are skipped.
                If Invitem IsNot Nothing AndAlso Invitem.Year = Year AndAlso Invitem.Quartal = Quartal Then
                    Results = True
                    Exit For
                End If
            Next
        End If
        Return Results
    End Function

    ''' <summary>
    ''' True when at least one closed entry exists for this id, year and quarter, with the same -000
    ''' rule for property ids as GetSubmissions.
    ''' </summary>
    Public Shared Function SubmissionClosed(ds As TORTERIODataSource, RkvId As String, Year As Integer, Quartal As Integer) As Boolean
        Dim lieid As String = RkvId
        If lieid.Length = 6 Then lieid += "-000"
        Dim sqlQuery As String = "SELECT count(*) FROM T_LIEGENSCHAFT_INVENTARISIERUNG WHERE ABSCHLUSS <> 0 AND LIEGID='" & lieid.Replace("'", "''") & "' AND JAHR='" & Year & "' AND QUARTAL='" & Quartal & "'"
        Return CInt(ds.GetValue(sqlQuery)) > 0
    End Function
    ''' <summary>
    ''' After a quarter is closed, opens the event for the next quarter when the id is still
    ''' required and that quarter has neither an event nor a closed entry; errors are logged and
    ''' shown, not thrown.
    ''' </summary>
    Public Shared Sub CloseSubmission(ds As TORTERIODataSource, RKVId As String, Year As Integer, Quartal As Integer)
        Try
            ' Removes the -000 suffix so the id matches the form used for tasks and events.
            Dim pureRkvid As String = RKVId.Replace("-000", "")
            If TORTERIO.PM.Runtime.ClientInterface.PMClient.TaskExists(ds, pureRkvid, ImmoRepMain.PMTaskRange, ImmoRepMain.PMTaskTask) IsNot Nothing Then
                Dim NewYear As Integer
                Dim NewQuartal As Integer
                ' Quarter 4 rolls over to quarter 1 of the next year; any other quarter advances
                ' by one within the year.
                If Quartal = 4 Then
                    NewYear = Year + 1
                    NewQuartal = 1
                Else
                    NewYear = Year
                    NewQuartal = Quartal + 1
                End If
                If Not ImmoRepMain.EventExistsForSubmission(ds, pureRkvid, NewYear, NewQuartal) AndAlso Not ImmoRepMain.SubmissionClosed(ds, pureRkvid, NewYear, NewQuartal) Then
                    Dim NewSubmission As New VELDEZAInvEingabe(pureRkvid, NewYear, NewQuartal, False)
                    TORTERIO.PM.Runtime.ClientInterface.PMClient.CreateEvent(ds, ImmoRepMain.ProvidedName, ImmoRepMain.PMSubmissionRequired, pureRkvid, NewSubmission, DRARALIOSecurityProvider.CurrentUser.ID)
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ImmoRepMain), ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handled for the whole lifetime of the session because the handler is added in the
    ''' constructor.
    ''' </summary>
    Private Sub OnSessionValueChanged(sender As Object, e As TORTERIO.SessionValueChangedEventArgs)
        If e.Key = "VELDEZAInv_ShowQuartal" Then
            Dim ErrStr As String = Nothing
            Try
                ' NewValue is expected as "rkvid;year;quarter". Fewer parts throw, which is caught
                ' and reported below.
                Dim SessionObjectSplit = e.NewValue.split(";")
                Dim RequestedRkvId As String = SessionObjectSplit(0)
                Dim RequestedJahr As String = SessionObjectSplit(1)
                Dim RequestedQuartal As String = SessionObjectSplit(2)
                Dim SuccessFullSearch As Boolean = False
                ' A row can only be found while it is in the bound view, so the text and required
                ' filters are reset and the list refilled first. DoEvents lets the grid rebind
                ' before the search.
                Me.txtFilter.Text = ""
                ' Setting Checked raises no Click, so chkRequiredFilter_Click does not run; the
                ' explicit FillList below applies the cleared filters.
                Me.chkRequiredFilter.Checked = False
                FillList()
                Application.DoEvents()
                ' A property id given with -000 is cut to the six-character form used in the list.
                If RequestedRkvId.EndsWith("-000") Then RequestedRkvId = RequestedRkvId.Substring(0, RequestedRkvId.Length - 4)
                For Each RowI As DataGridViewRow In dgInv.Rows
                    If (RowI.Cells(Me.colRKVId.Name).Value.ToString.ToLower = RequestedRkvId.ToLower) Then
                        ' Selecting the row raises SelectionChanged, which loads the detail
                        ' control; the DoEvents below lets that finish before the detail grid is
                        ' searched.
                        RowI.Selected = True
                        SuccessFullSearch = True
                        Me.dgInv.FirstDisplayedScrollingRowIndex = RowI.Index
                        Exit For
                    End If
                Next
                Application.DoEvents()
                If SuccessFullSearch AndAlso Not Me.m_Detail Is Nothing Then
                    Dim BingoRow As DataGridViewRow = Nothing
                    For Each RowI As DataGridViewRow In Me.m_Detail.dgInventar.Rows
                        Dim RowIObj As DataRowView = RowI.DataBoundItem
                        ' JAHR and QUARTAL are compared as lower-cased text against the requested
                        ' parts.
                        If RowIObj("JAHR").ToString.ToLower = RequestedJahr.ToLower AndAlso RowIObj("QUARTAL").ToString.ToLower = RequestedQuartal.ToLower Then
                            BingoRow = RowI
                            Exit For
                        End If
                    Next
                    If Not BingoRow Is Nothing Then
                        BingoRow.Selected = True
                        Me.m_Detail.dgInventar.FirstDisplayedScrollingRowIndex = BingoRow.Index
                        ' Calls the detail grid's content click handler for the name cell of the
                        ' found row, as if the user had clicked it.
                        Me.m_Detail.dgInventar_CellContentClick(Me.m_Detail.dgInventar, New DataGridViewCellEventArgs(BingoRow.Cells(Me.m_Detail.colName.Name).ColumnIndex, BingoRow.Index))
                    Else
                        ErrStr = "Das Jahr oder Quartal konnte nicht gefunden werden!"
                    End If
                Else
                    ErrStr = "Die RKV-ID konnte nicht gefunden werden!"
                End If
            Catch ex As Exception
                ' The full exception text, stack included, goes into the message.
                ErrStr = ex.ToString
            End Try
            If Not ErrStr Is Nothing Then
                MsgBox("Es konnte nicht zu dem gewünschten Element navigiert werden!" & vbCrLf & ErrStr, MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub
End Class
