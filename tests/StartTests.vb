Imports TORTERIO.XMLStructure

Public Class StartTests
    Inherits TestHost

    <Fact>
    Public Sub PlugInListsTheRequiredPropertiesAndObjects()
        Sql("insert into t_liegenschaft(liegid,objekttyp,wirtschaftskoerper) values ('100001','Amt','BH Nord'),('100002','Schule','Süd')")
        Sql("insert into t_objekt(liegid,objid,bez) values ('100001','001','Garage')")
        Sql("insert into t_pm_task(rkv_id,range,task,value) values ('100001','LIGINV','Required','Required'),('100001-001','LIGINV','Required','Required')")
        Dim plugIn = OpenPlugIn()
        Assert.Equal({"100001", "100001-001"}, GridRows(plugIn.dgInv).Select(Function(r) CStr(r("rkv_id"))))
        Assert.Equal("Anzahl: 2", plugIn.lblFilter.Text)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub UnknownDataSourceShowsTheLoadErrorAndKeepsTheWindow()
        Dim project As New XMLProject
        project.AddDataSource("ANDERE", ds)
        XMLProject.ActiveProject = project
        Dim plugIn = OpenPlugIn()
        Assert.StartsWith("Fehler beim Laden der Daten!", Messages.Single)
        Assert.True(plugIn.ContainerForm.Visible)
    End Sub
End Class
