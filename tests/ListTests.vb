''' <summary>The property list of ImmoRepMain and its detail ucInventarUebersicht.</summary>
Public Class ListTests
    Inherits TestHost

    ''' <summary>
    ''' Seeds two properties and one object of the first. Only the first property and its object get
    ''' an Aufforderung task, so the default list shows two rows and the unfiltered list three. The
    ''' second property has no postcode or town, and the Standort expected for it leaves those parts
    ''' out.
    ''' </summary>
    Public Sub New()
        Sql("insert into t_liegenschaft values ('100001','Amt','BH Nord','Hauptstr.','1','4020','Linz'),('100002','Schule','Süd','Weg','5',null,null)")
        Sql("insert into t_objekt values ('100001','001','Garage','Hof','3')")
        Sql("insert into t_pm_task(rkv_id,range,task,value) values ('100001','LIGINV','Required','Required'),('100001-001','LIGINV','Required','Required')")
    End Sub

    ''' <summary>
    ''' Reads rkv_id from the rows bound to the grid, in the order the grid shows them.
    ''' </summary>
    Private Function Ids(plugIn As ImmoRepMain) As String()
        Return GridRows(plugIn.dgInv).Select(Function(r) CStr(r("rkv_id"))).ToArray
    End Function

    <Fact>
    Public Sub ListShowsObjekttypStandortAndAufforderung()
        ' AllRows unchecks the Aufforderung filter, so the property without a task is listed too.
        Dim plugIn = OpenPlugIn(AllRows:=True)
        Dim rows = GridRows(plugIn.dgInv)
        ' An object's rkv id is its property id, a dash and its objid, and it is listed right
        ' after its property.
        Assert.Equal({"100001", "100001-001", "100002"}, Ids(plugIn))
        ' The object takes the Objekttyp of its property.
        Assert.Equal({"Amt", "Amt", "Schule"}, rows.Select(Function(r) CStr(r("objekttyp"))))
        ' A property's Standort joins Wirtschaftskoerper, street with number, and postcode with
        ' town. An object's Standort joins its own three text columns: 'Garage', 'Hof', '3' gives
        ' "Garage, Hof 3".
        Assert.Equal({"BH Nord, Hauptstr. 1, 4020 Linz", "Garage, Hof 3", "Süd, Weg 5"}, rows.Select(Function(r) CStr(r("standort"))))
        ' Required is 1 where a task row exists for the rkv id and 0 otherwise.
        Assert.Equal({1, 1, 0}, rows.Select(Function(r) CInt(r("Required"))))
        ' lblFilter counts the rows the grid shows.
        Assert.Equal("Anzahl: 3", plugIn.lblFilter.Text)
    End Sub

    <Fact>
    Public Sub TextFilterMatchesPartOrWholeFieldAndNumbers()
        ' Puts brackets and an asterisk into the data, so the later search for "e [*" must take
        ' them literally.
        Sql("update t_objekt set bez='Garage [*]'")
        Dim plugIn = OpenPlugIn()
        ' Assigning the text filters right away. The like option starts checked, so a part of the
        ' field is enough: "Garage" finds "Garage [*]".
        plugIn.txtFilter.Text = "Garage"
        Assert.Equal({"100001-001"}, Ids(plugIn))
        ' With like off, a value must equal the whole field. "Amt" equals the Objekttyp of both
        ' rows, and "Garage" no longer equals "Garage [*]", so the count drops to 0.
        plugIn.mnuOpLike.Checked = False
        plugIn.txtFilter.Text = "Amt"
        Assert.Equal({"100001", "100001-001"}, Ids(plugIn))
        plugIn.txtFilter.Text = "Garage"
        Assert.Equal("Anzahl: 0", plugIn.lblFilter.Text)
        ' A number also matches the numeric columns: task id 2 is the object's.
        plugIn.txtFilter.Text = "2"
        ' Still in whole-field mode, so "2" must equal a value, not merely appear in one such as
        ' the postcode 4020.
        Assert.Equal({"100001-001"}, Ids(plugIn))
        plugIn.mnuOpLike.Checked = True
        ' An apostrophe in the filter gives an empty list, and the test expects no exception from
        ' it.
        plugIn.txtFilter.Text = "it's"
        Assert.Equal("Anzahl: 0", plugIn.lblFilter.Text)
        ' Wildcards and brackets are searched as they are typed.
        plugIn.txtFilter.Text = "e [*"
        Assert.Equal({"100001-001"}, Ids(plugIn))
        ' In German, a date passes as a number.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Only the assignment runs under de-AT. The Finally puts the old culture back so later
        ' tests on this thread are not affected.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-AT")
        Try
            plugIn.txtFilter.Text = "1.1.2026"
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' The date is read as a number and matches no row.
        Assert.Equal("Anzahl: 0", plugIn.lblFilter.Text)
    End Sub

    <Fact>
    Public Sub RequiredFilterAndReloadFromTheFilterPicture()
        ' By default only rows with a Required task are listed.
        Dim plugIn = OpenPlugIn()
        Assert.Equal({"100001", "100001-001"}, Ids(plugIn))
        ' The task is added to the table after the list is loaded, so it shows only once the
        ' filter picture's click handler reloads.
        Sql("insert into t_pm_task(rkv_id,range,task,value) values ('100002','LIGINV','Required','Required')")
        Raise(plugIn, "picFilter_Click")
        Assert.Equal({"100001", "100001-001", "100002"}, Ids(plugIn))
        Assert.Equal("Anzahl: 3", plugIn.lblFilter.Text)
    End Sub

    <Fact>
    Public Sub YearsBuildOneColumnPerClosedQuarterWithCounts()
        ' For the property: two closed Q1 records this year, an open Q2, and a closed Q4 three
        ' years back. The object has one closed Q1 record. The other property, which is not
        ' listed, has a closed record in two years' time.
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values
            ('100001-000',{ThisYear},1,1,1),('100001-000',{ThisYear},1,2,1),('100001-001',{ThisYear},1,1,1),
            ('100001-000',{ThisYear},2,3,0),('100001-000',{ThisYear - 3},4,1,1),('100002-000',{ThisYear + 2},1,1,1)")
        Dim plugIn = OpenPlugIn()
        ' The year range starts two years back by default.
        Assert.Equal("von Jahr " & ThisYear - 2, plugIn.lblJahr.Text)
        Dim quarterColumns = Function() plugIn.dgInv.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Name Like "colYear*").Select(Function(c) c.HeaderText).ToArray
        ' Only closed quarters give a column. The open Q2 gets none, Q4 of three years back is
        ' outside the range, and the record two years ahead gives no column here either.
        Assert.Equal({ThisYear & "-1"}, quarterColumns())
        ' What the quarter cells of the grid show, row by row.
        Dim shown = Function(quarter As String) plugIn.dgInv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colYear" & quarter).FormattedValue)).ToArray
        ' Records of '100001-000' count for the property row: nameid 1 and 2 give 2. The object
        ' row gives 1.
        Assert.Equal({"2", "1"}, shown(ThisYear & "-1"))
        ' Setting the track bar to 3 and raising its Scroll handler widens the range to
        ' ThisYear-3.
        plugIn.trkYear.Value = 3
        Raise(plugIn, "trkYear_Scroll")
        Assert.Equal("von Jahr " & ThisYear - 3, plugIn.lblJahr.Text)
        ' The older quarter's column is added after the current one.
        Assert.Equal({ThisYear & "-1", (ThisYear - 3) & "-4"}, quarterColumns())
        Assert.Equal({"2", "1"}, shown(ThisYear & "-1"))
        ' The object has no record in that quarter, so its cell stays blank rather than showing 0.
        Assert.Equal({"1", ""}, shown((ThisYear - 3) & "-4"))
    End Sub

    <Fact>
    Public Sub SelectAllNoneAndInvert()
        Dim plugIn = OpenPlugIn()
        Dim selected = Function() GridRows(plugIn.dgInv).Select(Function(r) CInt(r("selected"))).ToArray
        plugIn.mnuSelectAll.PerformClick()
        Assert.Equal({1, 1}, selected())
        plugIn.mnuDeselectAll.PerformClick()
        Assert.Equal({0, 0}, selected())
        ' Writing into the bound row sets the flag without using the menu, so Invert has a mixed
        ' start: 1,0 becomes 0,1.
        GridRows(plugIn.dgInv)(0)("selected") = 1
        plugIn.mnuInvert.PerformClick()
        Assert.Equal({0, 1}, selected())
    End Sub

    ''' <summary>
    ''' Selecting the first row and pumping messages lets the selection handler place the detail
    ''' control in Panel2. Single fails unless exactly one is there.
    ''' </summary>
    Private Function OpenDetail(Optional plugIn As ImmoRepMain = Nothing) As ucInventarUebersicht
        plugIn = If(plugIn, OpenPlugIn())
        plugIn.dgInv.Rows(0).Selected = True
        Application.DoEvents()
        Return plugIn.splMain.Panel2.Controls.OfType(Of ucInventarUebersicht).Single
    End Function

    <Fact>
    Public Sub DetailListsTheRecordsNewestFirstAndAddsTheNextNumber()
        ' The property gets a closed Q1 record and an open Q2 record. The object gets a Q3 record,
        ' which the property's detail must not list.
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values
            ('100001-000',{ThisYear},1,1,1),('100001-000',{ThisYear},2,1,0),('100001-001',{ThisYear},3,1,0)")
        Dim detail = OpenDetail()
        ' Names read year-quarter.Quartal-nameid, newest quarter first, and the object's record is
        ' left out.
        Assert.Equal({ThisYear & "-2.Quartal-1", ThisYear & "-1.Quartal-1"}, GridRows(detail.dgInventar).Select(Function(r) CStr(r("Name"))))
        detail.cmbJahr.SelectedItem = ThisYear
        ' Index 1 is the 2nd quarter, as the expected names show.
        detail.cmbQuartal.SelectedIndex = 1
        ' Each Add takes the next number after the highest in that quarter. The quarter already
        ' has 1, so the two clicks give 2, then 3.
        detail.cmdAdd.PerformClick()
        detail.cmdAdd.PerformClick()
        Assert.Equal({ThisYear & "-2.Quartal-3", ThisYear & "-2.Quartal-2", ThisYear & "-2.Quartal-1", ThisYear & "-1.Quartal-1"},
                     GridRows(detail.dgInventar).Select(Function(r) CStr(r("Name"))))
        ' Added records start open: no closed record exists in quarter 2.
        Assert.Equal(0L, Scalar("select count(*) from t_liegenschaft_inventarisierung where abschluss<>0 and quartal=2"))
    End Sub

    <Fact>
    Public Sub OnlyOpenRecordsAreDeletedWithTheirMeasuresAndTheListIsRefreshed()
        ' TestHost truncates with restart identity, so these records get ids 1 (closed Q1) and 2
        ' (open Q2). The measures refer to them by inventarid.
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values ('100001-000',{ThisYear},1,1,1),('100001-000',{ThisYear},2,1,0)")
        Sql("insert into t_liegenschaft_inventar_massnahme(inventarid,name) values (1,'Dach'),(2,'Fenster')")
        Dim plugIn = OpenPlugIn()
        Dim detail = OpenDetail(plugIn)
        ' Calls the grid's handler directly with the delete column and a row index.
        Dim click = Sub(rowIndex As Integer) detail.dgInventar_CellContentClick(detail.dgInventar, New DataGridViewCellEventArgs(detail.colDel.Index, rowIndex))
        ' The closed record (row 1) asks nothing and stays.
        click(1)
        Assert.Empty(Messages)
        ' A quarter closed meanwhile shows in the list once a record is deleted.
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values ('100001-000',{ThisYear},3,1,1)")
        ' Queues Yes for the confirmation box the open record asks.
        Answer(DialogResult.Yes)
        ' Row 0 is the newest, the open Q2 record.
        click(0)
        Assert.Equal({"Wollen Sie den Eintrag wirklich löschen?"}, Messages)
        Assert.Equal({ThisYear & "-1.Quartal-1"}, detail.dgInventar.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(detail.colName.Index).Value)))
        ' Id 2 is gone and id 1 remains.
        Assert.Equal({1}, ds.RunQuery("select id from t_liegenschaft_inventarisierung where quartal<3").AsEnumerable.Select(Function(r) CInt(r("id"))))
        ' The measure of the deleted record, 'Fenster', is deleted with it.
        Assert.Equal({"Dach"}, ds.RunQuery("select name from t_liegenschaft_inventar_massnahme").AsEnumerable.Select(Function(r) CStr(r("name"))))
        ' The main list was reloaded, so the Q3 record inserted directly now has its quarter
        ' column.
        Assert.Contains(plugIn.dgInv.Columns.Cast(Of DataGridViewColumn), Function(c) c.HeaderText = ThisYear & "-3")
    End Sub

    <Fact>
    Public Sub AbschlussAufhebenReopensARecordUpToGroupLevel100()
        ' The record is both closed and flagged leermeldung.
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss,leermeldung) values ('100001-000',{ThisYear},1,1,1,1)")
        Dim detail = OpenDetail()
        ' With the policies cleared by TestHost, the admin menu is attached to the grid.
        Assert.Same(detail.cmnuAdmin, detail.dgInventar.ContextMenuStrip)
        detail.dgInventar.Rows(0).Selected = True
        detail.mnuAbschlussAufheben.PerformClick()
        ' Reopening clears both flags.
        Assert.Equal(0L, Scalar("select count(*) from t_liegenschaft_inventarisierung where abschluss<>0 or leermeldung<>0"))
        ' Once open, the row's delete cell becomes an image cell.
        Assert.IsType(Of DataGridViewImageCell)(detail.dgInventar.Rows(0).Cells(detail.colDel.Index))
        ' At group level 101 the control gets neither the admin menu nor the delete column.
        Dim limited As New ucInventarUebersicht(ds, True, 101)
        Assert.Null(limited.dgInventar.ContextMenuStrip)
        Assert.False(limited.colDel.Visible)
    End Sub
End Class
