Imports System.IO
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.BLL.Forms
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure

''' <summary>Reports, person selection, help and navigation: the jobs handed to the host's parts.</summary>
Public Class HostPartsTests
    Inherits TestHost

    ''' <summary>
    ''' Inserts two properties, the second without postcode and town, and a task row for 100001. It
    ''' also inserts three records: ids 1 and 2 for 100001 (quarter 1 closed, quarter 2 open) and id
    ''' 3 for 100002's open quarter 2.
    ''' </summary>
    Public Sub New()
        Sql("insert into t_liegenschaft values ('100001','Amt','BH Nord','Hauptstr.','1','4020','Linz'),('100002','Schule','Süd','Weg','5',null,null)")
        Sql("insert into t_pm_task(rkv_id,range,task,value) values ('100001','LIGINV','Required','Required')")
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values
            ('100001-000',{ThisYear},1,1,1),('100001-000',{ThisYear},2,1,0),('100002-000',{ThisYear},2,1,0)")
        ' The reports that ship with the plug-in, copied beside the program by the build.
        PlugInManager.ReportsPath = Path.Combine(Path.GetDirectoryName(GetType(ImmoRepMain).Assembly.Location), "reports")
    End Sub

    ''' <summary>
    ''' The windows come in Application.OpenForms order, which the arrangement test indexes by
    ''' opening order.
    ''' </summary>
    Private Function ReportWindows() As FReports()
        Return Application.OpenForms.OfType(Of FReports).ToArray
    End Function

    <Fact>
    Public Sub HeaderShowsTitleReportsAndHelp()
        Dim header = OpenPlugIn().panTop.Controls.OfType(Of ucHeader).Single
        Assert.Equal("VELDEZA Inventarisierung", header.Title)
        Assert.True(header.ShowReports AndAlso header.ShowHelp)
    End Sub

    ''' <summary>
    ''' With all rows selected, the report window is expected to receive the property ids as a
    ''' quoted list, the record ids 1,2,3 and a start year two before this one. It offers two
    ''' reports and holds no data until one is chosen and run.
    ''' </summary>
    <Fact>
    Public Sub ReportsOfTheSelectedRowsGetTheirIdsRecordsAndStartYear()
        Dim plugIn = OpenPlugIn(AllRows:=True)
        plugIn.mnuSelectAll.PerformClick()
        Raise(plugIn, "Reports_Click")
        Dim window = ReportWindows.Single
        Assert.Equal({"@rkvids", "@inventarids", "@startyear"}, window.SQLParameters.Keys)
        Assert.Equal({"'100001','100002'", "1,2,3", CStr(ThisYear - 2)}, window.SQLParameters.Values.Select(Function(v) CStr(v)))
        Assert.Equal({"Inventarisierung Immobilie", "Quartalsabschlüsse"}, window.ReportNames)
        Assert.Null(window.ReportData)
        window.SelectedReport = "Inventarisierung Immobilie"
        window.RunReport()
        Assert.Equal(3, window.ReportData.Rows.Count)
    End Sub

    ''' <summary>
    ''' The added record 4 is 100002's closed quarter 1. The stub's project-dependent lookup tries
    ''' "ImmoReports/100001" before plain "ImmoReports", so only 100001 loses read rights. The
    ''' quarter report therefore opens at once with selection turned off and shows only 100002's
    ''' closed quarter.
    ''' </summary>
    <Fact>
    Public Sub WithoutSelectionTheQuarterReportRunsAtOnceWithTheRowsTheUserMayRead()
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values ('100002-000',{ThisYear},1,1,1)")
        DRARALIOSecurityProvider.Policies("ImmoReports") = New DRARALIOSecurityPolicy With {.GroupLevel = 200}
        DRARALIOSecurityProvider.Policies("ImmoReports/100001") = New DRARALIOSecurityPolicy With {.AllowRead = False}
        Dim plugIn = OpenPlugIn()
        Raise(plugIn, "Reports_Click")
        Dim window = ReportWindows.Single
        Assert.Equal("Quartalsabschlüsse", window.SelectedReport)
        Assert.False(window.SelectReportEnabled)
        Assert.Equal({$"100002 {ThisYear} 1"}, window.ReportData.AsEnumerable.Select(Function(r) $"{r("rkv_id")} {r("jahr")} {r("quartal")}"))
    End Sub

    ''' <summary>
    ''' The array is taken before the third window closes. Arranging with the first window as sender
    ''' is expected to place the two open windows side by side, each half the working width: for a
    ''' width of 1920 that gives lefts 0 and 960 and widths of 960.
    ''' </summary>
    <Fact>
    Public Sub ReportWindowsAreArrangedSideBySideAndLeaveTheListWhenClosed()
        Dim plugIn = OpenPlugIn()
        Raise(plugIn, "Reports_Click")
        Raise(plugIn, "Reports_Click")
        Raise(plugIn, "Reports_Click")
        Dim windows = ReportWindows()
        Dim width = Screen.PrimaryScreen.WorkingArea.Width
        windows(2).Close()
        Raise(plugIn, "ArrangeReportWindows", Sender:=windows(0))
        Assert.Equal({0, width \ 2}, windows.Take(2).Select(Function(w) w.Left))
        Assert.All(windows.Take(2), Sub(w) Assert.Equal(width \ 2, w.Width))
    End Sub

    ''' <summary>
    ''' Tor belongs to record 1, so the record report is expected to list only record 2's two
    ''' measures. The report button stays disabled until the report window closes.
    ''' </summary>
    <Fact>
    Public Sub TheRecordsReportRunsForItsIdAndLocksTheButtonUntilClosed()
        Sql("insert into t_liegenschaft_inventar_massnahme(inventarid,name) values (2,'Dach'),(2,'Fenster'),(1,'Tor')")
        Dim f As New FInventar(ds, 2, "100001-000", "Bericht", True)
        Show(f, f).cmdReport.PerformClick()
        Dim window = ReportWindows.Single
        Assert.Equal("Inventarisierung Immobilie", window.SelectedReport)
        Assert.Equal({"2 Dach", "2 Fenster"}, window.ReportData.AsEnumerable.Select(Function(r) $"{r("id")} {r("massnahme")}"))
        Assert.False(f.cmdReport.Enabled)
        window.Close()
        Assert.True(f.cmdReport.Enabled)
    End Sub

    ''' <summary>
    ''' The selection dialog's handler picks the P2 row and presses the dialog's only button, which
    ''' fills the name and the Tag. A key typed in the name field then asks before dropping the
    ''' link: No swallows the key and keeps P2, while Yes clears the Tag.
    ''' </summary>
    <Fact>
    Public Sub PersonFromTheDirectoryAndAskingBeforeTheLinkIsDropped()
        Sql("insert into t_person values ('P1','Maria Muster'),('P2','Hans Huber')")
        Dim f As New FInventar(ds, 2, "100001-000", "Bericht", True)
        Show(f, f)
        OnDialog(Of FIPASelect)(Sub(d)
                                    Dim grid = d.Controls.OfType(Of DataGridView).Single
                                    grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("pnr").Value) = "P2").Selected = True
                                    d.Controls.OfType(Of Button).Single.PerformClick()
                                End Sub)
        f.cmdPersAuswahl.PerformClick()
        Assert.Equal("Hans Huber", f.tbPersname.Text)
        Assert.Equal("P2", f.tbPersname.Tag)
        Dim key As New KeyPressEventArgs("x"c)
        Answer(DialogResult.No)
        Raise(f, "tbPersname_KeyPress", key)
        Assert.True(key.Handled)
        Assert.Equal("P2", f.tbPersname.Tag)
        Answer(DialogResult.Yes)
        Raise(f, "tbPersname_KeyPress", New KeyPressEventArgs("x"c))
        Assert.Equal("", f.tbPersname.Tag)
        Assert.Equal(2, Messages.Count)
    End Sub

    ''' <summary>
    ''' Only the plug-in's help topic string is checked; the overview's and the dialog's help
    ''' buttons are only expected to raise no message.
    ''' </summary>
    <Fact>
    Public Sub HelpButtonsHandTheirTopicToTheHost()
        Dim plugIn = OpenPlugIn()
        Raise(plugIn, "cmdHelp_Click")
        Assert.Equal("ms-its:hilfesystem.chm::/LiegInventarisierung.chm::/LiegInventarisierung.htm", PlugInManager.LastHelpTopic)
        Raise(plugIn.splMain.Panel2.Controls.OfType(Of ucInventarUebersicht).Single, "cmdHelp_Click")
        Dim f As New FInventar(ds, 2, "100001-000", "Bericht", True)
        Show(f, f).cmdHelp.PerformClick()
        Assert.Empty(Messages)
    End Sub

    ''' <summary>
    ''' The handler is set first because setting the session value, in the form liegid;year;quarter,
    ''' opens the dialog. The grid is also expected to move to property 100002.
    ''' </summary>
    <Fact>
    Public Sub TheSessionValueOpensTheRequestedQuarter()
        Dim plugIn = OpenPlugIn()
        Dim seen As String = Nothing
        OnDialog(Of FInventar)(Sub(f)
                                   seen = f.lbUeberschrift.Text
                                   f.Close()
                               End Sub)
        SessionService.SetValue("VELDEZAInv_ShowQuartal", $"100002-000;{ThisYear};2")
        Assert.Equal($"{ThisYear}-2.Quartal-1", seen)
        Assert.Equal("100002", CStr(CType(plugIn.dgInv.SelectedRows(0).DataBoundItem, DataRowView)("rkv_id")))
        Assert.Empty(Messages)
    End Sub

    ''' <summary>
    ''' An unknown property, a year with no records and a value missing its quarter each give the
    ''' same leading message, followed by the reason or the exception name.
    ''' </summary>
    <Theory>
    <InlineData("999999;2026;1", "Die RKV-ID konnte nicht gefunden werden!")>
    <InlineData("100001;1990;1", "Das Jahr oder Quartal konnte nicht gefunden werden!")>
    <InlineData("100001;2026", "IndexOutOfRangeException")>
    Public Sub NavigationErrorsGiveTheMessage(Value As String, Reason As String)
        OpenPlugIn()
        SessionService.SetValue("VELDEZAInv_ShowQuartal", Value)
        Assert.StartsWith("Es konnte nicht zu dem gewünschten Element navigiert werden!", Messages.Single)
        Assert.Contains(Reason, Messages.Single)
    End Sub
End Class
