Imports TORTERIO.XMLStructure

''' <summary>
''' Opening the plug-in: the default list, a project without the configured data source, and
''' switching the active project while the plug-in is open.
''' </summary>
Public Class StartTests
    Inherits TestHost

    <Fact>
    Public Sub PlugInListsTheRequiredPropertiesAndObjects()
        ' The second property has no task and stays hidden under the default filter.
        Sql("insert into t_liegenschaft(liegid,objekttyp,wirtschaftskoerper) values ('100001','Amt','BH Nord'),('100002','Schule','Süd')")
        Sql("insert into t_objekt(liegid,objid,bez) values ('100001','001','Garage')")
        Sql("insert into t_pm_task(rkv_id,range,task,value) values ('100001','LIGINV','Required','Required'),('100001-001','LIGINV','Required','Required')")
        Dim plugIn = OpenPlugIn()
        Assert.Equal({"100001", "100001-001"}, GridRows(plugIn.dgInv).Select(Function(r) CStr(r("rkv_id"))))
        Assert.Equal("Anzahl: 2", plugIn.lblFilter.Text)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub UnknownDataSourceShowsTheNoticeAndKeepsTheWindow()
        ' The project's only data source has a name other than the configured one, so the plug-in
        ' shows its notice panel instead of the grid, with no message box.
        Dim project As New XMLProject
        project.AddDataSource("ANDERE", ds)
        XMLProject.ActiveProject = project
        Dim plugIn = OpenPlugIn()
        Assert.Empty(Messages)
        Assert.True(plugIn.panNoDataSource.Visible AndAlso Not plugIn.dgInv.Visible)
        Assert.True(plugIn.ContainerForm.Visible)
    End Sub

    <Fact>
    Public Sub AnotherActiveProjectListsItsOwnPropertiesAndRecords()
        Sql("insert into t_liegenschaft(liegid) values ('100001'); insert into t_pm_task(rkv_id,range,task) values ('100001','LIGINV','Required')")
        Dim plugIn = OpenPlugIn()
        ' The other schema copies the four tables' structure and defaults, so it starts with its
        ' own rows and ids.
        Sql("drop schema if exists other cascade; create schema other")
        For Each table In {"t_liegenschaft", "t_objekt", "t_pm_task", "t_liegenschaft_inventarisierung"}
            Sql($"create table other.{table} (like public.{table} including defaults)")
        Next
        Sql($"insert into other.t_liegenschaft(liegid) values ('200001'); insert into other.t_pm_task(rkv_id,range,task) values ('200001','LIGINV','Required');
            insert into other.t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid) values ('200001-000',{ThisYear},1,1)")
        Dim project As New XMLProject
        ' The search path puts the other schema first. Setting the active project makes the open
        ' plug-in reload from it.
        project.AddDataSource(GarlaRen.My.MySettings.Default.DataSource, New TORTERIODataSource("Host=localhost;Username=garlaren;Password=garlaren;Database=garlaren_test;Search Path=other,public"))
        XMLProject.ActiveProject = project
        Assert.Equal({"200001"}, GridRows(plugIn.dgInv).Select(Function(r) CStr(r("rkv_id"))))
        ' Pumps messages so the detail for the listed row is placed in Panel2.
        Application.DoEvents()
        Dim detail = plugIn.splMain.Panel2.Controls.OfType(Of ucInventarUebersicht).Single
        Assert.Equal({ThisYear & "-1.Quartal-1"}, GridRows(detail.dgInventar).Select(Function(r) CStr(r("Name"))))
    End Sub
End Class
