Imports TORTERIO.PM.Runtime.ClientInterface
Imports TORTERIO.XMLStructure

''' <summary>Aufforderung tasks and submission events through process management.</summary>
Public Class ProcessTests
    Inherits TestHost

    ''' <summary>
    ''' Two properties without tasks. Each test adds the tasks it needs.
    ''' </summary>
    Public Sub New()
        Sql("insert into t_liegenschaft(liegid,objekttyp,wirtschaftskoerper) values ('100001','Amt','BH Nord'),('100002','Schule','Süd')")
    End Sub

    ''' <summary>Open events of the rkv id as "year-quarter".</summary>
    Private Function OpenEvents(RKVId As String) As String()
        ' Lists the events of process ImmoReports, type Submission, for the rkv id, reading each
        ' parameter as a VELDEZAInvEingabe.
        Return PMClient.GetEvents(ds, "ImmoReports", "Submission", RKVId).Values.
            Select(Function(e) PMClient.GetEventParam(Of VELDEZAInvEingabe)(ds, e.EventId)).Select(Function(p) p.Year & "-" & p.Quartal).ToArray
    End Function

    Private Function ClickRequired(plugIn As ImmoRepMain, RKVId As String) As ImmoRepMain
        Dim index = GridRows(plugIn.dgInv).FindIndex(Function(r) CStr(r("rkv_id")) = RKVId)
        ' Invokes the grid's click handler on the Required column of that row, as a click on its
        ' checkbox would.
        Raise(plugIn, "dgInv_CellContentClick", New DataGridViewCellEventArgs(plugIn.colRequired.Index, index))
        Return plugIn
    End Function

    <Fact>
    Public Sub CheckingAufforderungSavesTheTaskAndOneEventForThisQuarter()
        ' The first click saves the task and opens an event for the current quarter.
        Dim plugIn = ClickRequired(OpenPlugIn(AllRows:=True), "100001")
        Assert.Equal(1L, Scalar("select count(*) from t_pm_task where rkv_id='100001' and range='LIGINV' and task='Required'"))
        Assert.Equal({ThisYear & "-" & ThisQuarter}, OpenEvents("100001"))
        ' The second click removes the task, and its event is no longer listed.
        ClickRequired(plugIn, "100001")
        Assert.Equal(0L, Scalar("select count(*) from t_pm_task"))
        Assert.Empty(OpenEvents("100001"))
        ClickRequired(plugIn, "100001")
        Assert.Equal({ThisYear & "-" & ThisQuarter}, OpenEvents("100001"))
        ' Two event rows exist even though only one is listed, so the event removed by unchecking
        ' keeps its row in t_pm_event.
        Assert.Equal(2L, Scalar("select count(*) from t_pm_event"))
    End Sub

    <Fact>
    Public Sub NoEventWhenThisQuarterIsClosedOrHasOne()
        ' The current quarter of the first property is closed.
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values ('100001-000',{ThisYear},{ThisQuarter},1,1)")
        ' The second property already has an event for the current quarter.
        PMClient.CreateEvent(ds, "ImmoReports", "Submission", "100002", New VELDEZAInvEingabe("100002", ThisYear, ThisQuarter, False), 1)
        ' Checking both creates no event: one quarter is closed, the other already has its event.
        ClickRequired(ClickRequired(OpenPlugIn(AllRows:=True), "100001"), "100002")
        Assert.Empty(OpenEvents("100001"))
        Assert.Single(OpenEvents("100002"))
        Assert.True(ImmoRepMain.SubmissionClosed(ds, "100001", ThisYear, ThisQuarter))
        Assert.False(ImmoRepMain.SubmissionClosed(ds, "100002", ThisYear, ThisQuarter))
        Assert.True(ImmoRepMain.EventExistsForSubmission(ds, "100002", ThisYear, ThisQuarter))
        ' A matching rkv id and quarter in another year does not count.
        Assert.False(ImmoRepMain.EventExistsForSubmission(ds, "100002", ThisYear - 1, ThisQuarter))
    End Sub

    <Fact>
    Public Sub EventsWhoseParameterIsNoSubmissionAreSkipped()
        ' A plain string parameter is skipped rather than failing the check.
        PMClient.CreateEvent(ds, "ImmoReports", "Submission", "100001", "2026;4", 1)
        Assert.False(ImmoRepMain.EventExistsForSubmission(ds, "100001", 2026, 4))
    End Sub

    <Theory>
    <InlineData(False, 100)>
    <InlineData(True, 101)>
    Public Sub WithoutWriteRightsOrAboveGroupLevel100TheColumnIsReadOnly(AllowWrite As Boolean, GroupLevel As Integer)
        ' Missing write rights or a group level above 100 is each enough to make the column
        ' read-only.
        DRARALIOSecurityProvider.Policies("ImmoReports") = New DRARALIOSecurityPolicy With {.AllowWrite = AllowWrite, .GroupLevel = GroupLevel}
        Dim plugIn = OpenPlugIn()
        Assert.True(plugIn.colRequired.ReadOnly)
        Assert.False(plugIn.chkRequiredFilter.Enabled)
    End Sub

    Private Sub CloseRecord(Year As Integer, Quarter As Integer)
        ' Inserts an open record, then closes it through FInventar's Abschluss button, answering
        ' Yes to its confirmation.
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss,persname) values ('100001-000',{Year},{Quarter},1,0,'Hans')")
        Dim id = CInt(Scalar("select max(id) from t_liegenschaft_inventarisierung"))
        Dim f As New FInventar(ds, id, "100001-000", "Bericht", True)
        Answer(DialogResult.Yes)
        Show(f, f).cmdAbschluss.PerformClick()
    End Sub

    <Fact>
    Public Sub AbschlussWithATaskCreatesTheNextQuartersEvent()
        Sql("insert into t_pm_task(rkv_id,range,task,value) values ('100001','LIGINV','Required','Required')")
        ' Closing 2025-2 opens 2025-3, and closing 2025-4 wraps to 2026-1.
        CloseRecord(2025, 2)
        CloseRecord(2025, 4)
        Assert.Equal({"2025-3", "2026-1"}, OpenEvents("100001"))
        ' Not again while one is open, nor for a quarter already closed.
        CloseRecord(2025, 2)
        Sql("insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values ('100001-000',2024,2,1,1)")
        ' The next quarter, 2024-2, is already closed, so no event is created for it.
        CloseRecord(2024, 1)
        Assert.Equal({"2025-3", "2026-1"}, OpenEvents("100001"))
    End Sub

    <Fact>
    Public Sub AbschlussWithoutATaskCreatesNoEvent()
        CloseRecord(2025, 2)
        Assert.Equal(0L, Scalar("select count(*) from t_pm_event"))
        Assert.Equal(1L, Scalar("select count(*) from t_liegenschaft_inventarisierung where abschluss<>0"))
    End Sub
End Class
