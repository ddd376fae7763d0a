Imports TORTERIO.PlugInLib
Imports TORTERIO.Search
Imports TORTERIO.XMLStructure

''' <summary>The inventory search, as the service plug-in registers it.</summary>
Public Class SearchTests
    Inherits TestHost

    ''' <summary>
    ''' Clears the shared provider so this test's service constructor registers a fresh one with the
    ''' PlugInManager that TestHost replaced. Two of the three properties get tasks. The object has
    ''' none.
    ''' </summary>
    Public Sub New()
        VeldezaInvSearchProvider.Instance = Nothing
        Dim service As New ImmoRepMain_Service
        Sql("insert into t_liegenschaft(liegid,objekttyp,wirtschaftskoerper) values ('100001','Amt','B Nord'),('100002','Schule','A Süd'),('100003','Amt','C Ost')")
        Sql("insert into t_objekt(liegid,objid,bez) values ('100001','001','Garage')")
        Sql("insert into t_pm_task(rkv_id,range,task,value) values ('100001','LIGINV','Required','Required'),('100002','LIGINV','Required','Required')")
    End Sub

    ''' <summary>Runs the registered provider with only the values given as Name=Value; the
    ''' result's ItemIDs.</summary>
    Private Function Search(ParamArray Values As String()) As String()
        Dim provider = PlugInManager.Instance.SearchProviders.Values.Single
        ' Clears every parameter so only the given ones filter.
        provider.Parameters.ForEach(Sub(p) p.Value = Nothing)
        For Each v In Values
            ' Splits each entry at "=" into parameter name and value.
            provider.Parameters.Single(Function(p) p.Name = v.Split("="c)(0)).Value = v.Split("="c)(1)
        Next
        Return provider.Search(provider.Parameters).Data.AsEnumerable.Select(Function(r) CStr(r("ItemID"))).ToArray
    End Function

    <Fact>
    Public Sub TheServicePlugInRegistersOneProvider()
        ' A second service still leaves exactly one provider, the shared instance.
        Dim service As New ImmoRepMain_Service
        Dim provider = Assert.IsType(Of VeldezaInvSearchProvider)(PlugInManager.Instance.SearchProviders.Values.Single)
        Assert.Same(VeldezaInvSearchProvider.Instance, provider)
    End Sub

    <Fact>
    Public Sub SearchFillsTheQuartersOfRequiredPropertiesInOrder()
        ' Records: the first property closed in Q3 last year by Hans, its object open in Q1 last
        ' year, and the third property closed in Q1 this year.
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss,persname,crdat) values
            ('100001-000',{ThisYear - 1},3,1,1,'Hans',now()),('100001-001',{ThisYear - 1},1,1,0,null,now()),('100003-000',{ThisYear},1,1,1,null,now())")
        Dim provider = PlugInManager.Instance.SearchProviders.Values.Single
        Dim result = provider.Search(provider.Parameters).Data
        Assert.Equal({"rkv_id", "LIEGID", "BetriebsInfo", "SonstigeInfo", "PersName", "ABSCHLUSS", "JAHR", "QUARTAL", "LEERMELDUNG", "Name", "Schaden",
                      "Wirtschaftskoerper", "BEZ", "Standort", "Required", "Objekttyp", "SortDate", "ItemID"}, result.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        ' ItemID is rkv id, year and quarter. The required property without records yields one row
        ' for the current quarter. The other required property gets every quarter from its first
        ' record, last year's Q3, through this year's Q4. The object and the third property, which
        ' have no task, yield only their records.
        Dim expected As New List(Of String) From {$"100002-{ThisYear}-{ThisQuarter}"}
        For q = 3 To 4
            expected.Add($"100001-{ThisYear - 1}-{q}")
        Next
        For q = 1 To 4
            expected.Add($"100001-{ThisYear}-{q}")
        Next
        expected.Add($"100001-001-{ThisYear - 1}-1")
        expected.Add($"100003-{ThisYear}-1")
        ' Sorted by Wirtschaftskoerper ("A Süd", "B Nord", "C Ost"), year and quarter.
        Assert.Equal(expected.OrderBy(Function(id) If(id.StartsWith("100002"), 0, If(id.StartsWith("100003"), 2, 1))).ThenBy(Function(id) id.Substring(id.Length - 6)), result.AsEnumerable.Select(Function(r) CStr(r("ItemID"))))
        ' Required is False for the object and for the property without a task.
        Assert.Equal({"100001-001-" & (ThisYear - 1) & "-1", "100003-" & ThisYear & "-1"},
                     result.AsEnumerable.Where(Function(r) Not CBool(r("Required"))).Select(Function(r) CStr(r("ItemID"))))
        ' The record's person name is carried into its result row.
        Assert.Equal("Hans", result.AsEnumerable.Single(Function(r) CStr(r("ItemID")) = $"100001-{ThisYear - 1}-3")("PersName"))
    End Sub

    <Fact>
    Public Sub SearchParametersFilterTheRowsAndTheAddedOnes()
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values
            ('100001-000',{ThisYear - 1},3,1,1),('100003-000',{ThisYear},1,1,1)")
        ' The closed record and this year's filled-in Q3 of the same property.
        Assert.Equal({$"100001-{ThisYear - 1}-3", $"100001-{ThisYear}-3"}, Search("Quartal=3"))
        ' A required property without a record stands in the current quarter.
        Assert.Contains($"100002-{ThisYear}-{ThisQuarter}", Search("Quartal=" & ThisQuarter, "vonJahr=$JAHR$"))
        ' Last year's Q3 record and the filled-in Q4 remain when the range ends last year.
        Assert.Equal({$"100001-{ThisYear - 1}-3", $"100001-{ThisYear - 1}-4"}, Search("vonJahr=$VORJAHR$", "bisJahr=" & (ThisYear - 1)))
    End Sub

    <Fact>
    Public Sub SearchByTextAndFlags()
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values ('100003-000',{ThisYear},1,1,1),('100001-001',{ThisYear},1,1,0)")
        ' Text parameters match part of a field: "Ost" finds "C Ost", "Gar" finds "Garage".
        Assert.Equal({$"100003-{ThisYear}-1"}, Search("Wirtschaftskoerper=Ost"))
        Assert.Equal({$"100001-001-{ThisYear}-1"}, Search("BEZ=Gar"))
        Assert.Equal({$"100001-001-{ThisYear}-1", $"100003-{ThisYear}-1"}, Search("Required=False"))
        ' The object's record is open, so only the third property's remains.
        Assert.Equal({$"100003-{ThisYear}-1"}, Search("ABSCHLUSS=True"))
        ' The filled-in row of a property without records counts as not closed.
        Assert.Equal({$"100002-{ThisYear}-{ThisQuarter}"}, Search("Objekttyp=Schule", "ABSCHLUSS=False"))
    End Sub

    <Fact>
    Public Sub RightsEmptyOrThinTheResult()
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values ('100003-000',{ThisYear},1,1,1)")
        ' Group level 200 still allows reading, while the per-id policy takes the first property's
        ' rows out.
        DRARALIOSecurityProvider.Policies("ImmoReports") = New DRARALIOSecurityPolicy With {.GroupLevel = 200}
        DRARALIOSecurityProvider.Policies("ImmoReports/100001") = New DRARALIOSecurityPolicy With {.AllowRead = False}
        Assert.Equal({$"100002-{ThisYear}-{ThisQuarter}", $"100003-{ThisYear}-1"}, Search())
        ' Denying read on ImmoReports itself empties the result.
        DRARALIOSecurityProvider.Policies("ImmoReports") = New DRARALIOSecurityPolicy With {.AllowRead = False}
        Assert.Empty(Search())
    End Sub
End Class
