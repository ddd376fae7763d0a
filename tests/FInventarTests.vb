''' <summary>The record dialog FInventar, opened from the detail or on a record.</summary>
Public Class FInventarTests
    Inherits TestHost

    ''' <summary>
    ''' Seeds property 100001 with two current-year records: quarter 1 closed with a person and pnr
    ''' P1, quarter 2 open with neither. They are inserted in this order and taken as ids 1 and 2,
    ''' so id 2, which the tests use throughout, is the open quarter.
    ''' </summary>
    Public Sub New()
        Sql("insert into t_liegenschaft values ('100001','Amt','BH Nord','Hauptstr.','1','4020','Linz')")
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss,leermeldung,persname,pnr) values
            ('100001-000',{ThisYear},1,1,1,0,'Maria Muster','P1'),('100001-000',{ThisYear},2,1,0,0,null,null)")
    End Sub

    ''' <summary>
    ''' Shows record 2 of '100001-000' through Show and returns it; AllowWrite is passed as the
    ''' constructor's last argument.
    ''' </summary>
    Private Function Open(Optional InventarID As Integer = 2, Optional AllowWrite As Boolean = True) As FInventar
        Dim f As New FInventar(ds, InventarID, "100001-000", "Bericht", AllowWrite)
        Return Show(f, f)
    End Function

    ''' <summary>
    ''' Ordering by id follows insert order, so rows(0) is the first measure added.
    ''' </summary>
    Private Function Measures() As DataTable
        Return ds.RunQuery("select name, inbau, inbetrieb, abgeschlossen from t_liegenschaft_inventar_massnahme where inventarid=2 order by id")
    End Function

    ''' <summary>
    ''' The overview's first row is expected to be record 2, so the header reads
    ''' ThisYear-2.Quartal-1 and the grid holds the one measure inserted here. The handler is set
    ''' before the click because the click is what brings the dialog up.
    ''' </summary>
    <Fact>
    Public Sub OpensFromTheRecordNameWithPropertyYearAndMeasures()
        Sql("insert into t_liegenschaft_inventar_massnahme(inventarid,name) values (2,'Dach')")
        Dim detail As New ucInventarUebersicht(ds, True, 100)
        Dim host As New Form
        host.Controls.Add(detail)
        Show(host, detail).SelectLiegObj("100001")
        Dim seen As String = Nothing
        OnDialog(Of FInventar)(Sub(f)
                                   seen = f.lbUeberschrift.Text & "|" & f.lbNameLieg.Text & "|" & f.lbLiegAdresse.Text & "|" & f.dgMassnahmen.Rows.Count
                                   f.Close()
                               End Sub)
        detail.dgInventar_CellContentClick(detail.dgInventar, New DataGridViewCellEventArgs(detail.colName.Index, 0))
        Assert.Equal(ThisYear & "-2.Quartal-1|Name der Liegenschaft: BH Nord|Adresse: Hauptstr. 1, 4020 Linz|1", seen)
    End Sub

    ''' <summary>
    ''' The test tries four adds: an empty name is refused, 'Dach' goes in with a date and in
    ''' construction, a second 'Dach' is refused as a duplicate, and 'Fenster' goes in bare. Only
    ''' the two refusals produce messages.
    ''' </summary>
    <Fact>
    Public Sub AddsMeasuresWithTheirDatesAndRefusesEmptyOrTwiceUsedNames()
        Dim f = Open()
        f.cmdAdd.PerformClick()
        f.tbMassnahme.Text = "Dach"
        f.chkinBau.Checked = True
        f.dtpBetrieb.Value = New Date(2026, 5, 4)
        f.cmdAdd.PerformClick()
        f.cmdAdd.PerformClick()
        ' Delete in the date text box is expected to empty the date, which is why Fenster's
        ' inbetrieb is NULL below.
        Raise(f, "DateTextBoxesKeyDown", New KeyEventArgs(Keys.Delete), f.tbBetrieb)
        f.tbMassnahme.Text = "Fenster"
        f.chkinBau.Checked = False
        f.cmdAdd.PerformClick()
        Assert.Equal({"Maßnahme muß ausgefüllt werden.", "Maßnahme bereits vorhanden. Bitte wählen Sie einen Anderen Namen aus."}, Messages)
        Dim rows = Measures.Rows
        Assert.Equal({"Dach", "Fenster"}, rows.Cast(Of DataRow).Select(Function(r) CStr(r("name"))))
        Assert.Equal({True, False}, rows.Cast(Of DataRow).Select(Function(r) CBool(r("inbau"))))
        ' Only the date part is compared, so a time part in the stored value does not matter.
        Assert.Equal(New Date(2026, 5, 4), CDate(rows(0)("inbetrieb")).Date)
        Assert.True(IsDBNull(rows(1)("inbetrieb")) AndAlso IsDBNull(rows(0)("abgeschlossen")))
        Assert.Equal(2, f.dgMassnahmen.Rows.Count)
    End Sub

    ''' <summary>
    ''' Yes is answered before the delete-cell click on row 1, so Fenster is removed. Save then
    ''' writes the cell edits on the remaining row and ends the dialog with OK.
    ''' </summary>
    <Fact>
    Public Sub EditsAndDeletesMeasuresInTheGrid()
        Sql("insert into t_liegenschaft_inventar_massnahme(inventarid,name,inbau) values (2,'Dach',0),(2,'Fenster',0)")
        Dim f = Open()
        Answer(DialogResult.Yes)
        Raise(f, "dgMassnahmen_CellContentClick", New DataGridViewCellEventArgs(f.colDel.Index, 1))
        Assert.Equal({"Dach"}, Measures.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("name"))))
        f.dgMassnahmen.Rows(0).Cells(f.colName.Index).Value = "Dachstuhl"
        f.dgMassnahmen.Rows(0).Cells(f.colBau.Index).Value = True
        f.dgMassnahmen.Rows(0).Cells(f.colAbgeschlossen.Index).Value = New Date(2026, 2, 3)
        f.cmdSave.PerformClick()
        Dim row = Measures.Rows(0)
        Assert.Equal("Dachstuhl", row("name"))
        Assert.True(CBool(row("inbau")))
        Assert.Equal(New Date(2026, 2, 3), row("abgeschlossen"))
        Assert.Equal(DialogResult.OK, f.DialogResult)
    End Sub

    ''' <summary>
    ''' Record 2 has no person of its own, so the dialog is expected to show quarter 1's person, and
    ''' Save writes that name and pnr into record 2.
    ''' </summary>
    <Fact>
    Public Sub SavesTheTextsAndTakesThePreviousQuartersPerson()
        Dim f = Open()
        Assert.Equal("Maria Muster", f.tbPersname.Text)
        f.tbBetriebsInfo.Text = "Heizung"
        f.tbSonstigeInfo.Text = "Zaun"
        f.tbSchaden.Text = "Sturm"
        f.cmdSave.PerformClick()
        Dim row = ds.RunQuery("select betriebsinfo, sonstigeinfo, schaden, persname, pnr from t_liegenschaft_inventarisierung where id=2").Rows(0)
        Assert.Equal({"Heizung", "Zaun", "Sturm", "Maria Muster", "P1"}, row.ItemArray)
    End Sub

    ''' <summary>
    ''' With quarter 1's name cleared, the dialog starts without a person. The first click is
    ''' refused for the missing person and the second for the entered text. Only the third, made
    ''' after the text is emptied, asks for confirmation and goes through: it sets leermeldung and
    ''' abschluss, and the header shows the mark when the record is reopened.
    ''' </summary>
    <Fact>
    Public Sub LeermeldungOnlyWithAPersonAndNothingEntered()
        Sql("update t_liegenschaft_inventarisierung set persname=null where id=1")
        Dim f = Open()
        f.cmdLeermeldung.PerformClick()
        f.tbPersname.Text = "Hans"
        f.tbSonstigeInfo.Text = "Zaun"
        f.cmdLeermeldung.PerformClick()
        f.tbSonstigeInfo.Text = ""
        Answer(DialogResult.Yes)
        f.cmdLeermeldung.PerformClick()
        Assert.Equal({"Bitte geben Sie einen Inventarbeauftragten ein!",
                      "Es wurden bereits Eingagben getätigt - Meldung kann leider nicht mehr als Leermeldung abgeschlossen werden!",
                      "Wollen Sie wirklich diese Meldung als Leermeldung abschließen?"}, Messages)
        Dim row = ds.RunQuery("select persname, leermeldung, abschluss from t_liegenschaft_inventarisierung where id=2").Rows(0)
        Assert.Equal({"Hans", True, True}, row.ItemArray)
        Assert.False(f.panCmd.Enabled)
        Assert.Contains("(Leermeldung)", Open().lbUeberschrift.Text)
    End Sub

    ''' <summary>
    ''' PostgreSQL's count(*) is bigint, hence 0L. Answering No leaves the record open. Answering
    ''' Yes saves the pending text, sets abschluss and locks the form, and a reopened dialog shows
    ''' the closed mark and a read-only measures grid.
    ''' </summary>
    <Fact>
    Public Sub AbschlussAsksSavesClosesAndLocks()
        Dim f = Open()
        f.tbBetriebsInfo.Text = "Heizung"
        Answer(DialogResult.No)
        f.cmdAbschluss.PerformClick()
        Assert.Equal(0L, Scalar("select count(*) from t_liegenschaft_inventarisierung where abschluss<>0 and id=2"))
        Answer(DialogResult.Yes)
        f.cmdAbschluss.PerformClick()
        Assert.Equal({"Sind Sie sicher das Sie den Bericht endgültig abschließen wollen?", "Sind Sie sicher das Sie den Bericht endgültig abschließen wollen?"}, Messages)
        Assert.Equal({"Heizung", True}, ds.RunQuery("select betriebsinfo, abschluss from t_liegenschaft_inventarisierung where id=2").Rows(0).ItemArray)
        Assert.False(f.panCmd.Enabled)
        Assert.False(f.tbBetriebsInfo.Enabled)
        Dim reopened = Open()
        Assert.EndsWith("(Abgeschlossen)", reopened.lbUeberschrift.Text)
        Assert.True(reopened.dgMassnahmen.ReadOnly)
    End Sub

    <Fact>
    Public Sub ClosingWithUnsavedEditsAsksToSave()
        Dim f = Open()
        f.tbSchaden.Text = "Hagel"
        ' The event is raised by hand after setting the text, standing in for typing, so the close
        ' below is expected to ask whether to save.
        Raise(f, "tbInfo_KeyPress", New KeyPressEventArgs("l"c))
        Answer(DialogResult.Yes)
        f.cmdClose.PerformClick()
        Assert.Equal({"Änderungen wurden noch nicht gespeichert. Wollen Sie die Änderungen speichern?"}, Messages)
        Assert.Equal("Hagel", Scalar("select schaden from t_liegenschaft_inventarisierung where id=2"))
        Assert.Equal(DialogResult.OK, f.DialogResult)
    End Sub

    ''' <summary>
    ''' A 51-character measure name is expected to make each update fail. Finalizing, saving and the
    ''' save on closing each report the failure, and afterwards the record stays open, the dialog
    ''' stays visible with no result and the edit is still in the grid.
    ''' </summary>
    <Fact>
    Public Sub AFailedSaveNeitherFinalizesNorClosesAndKeepsTheEdits()
        Sql("insert into t_liegenschaft_inventar_massnahme(inventarid,name,inbau) values (2,'Dach',0)")
        Dim f = Open()
        f.dgMassnahmen.Rows(0).Cells(f.colName.Index).Value = New String("D"c, 51)
        Answer(DialogResult.Yes)
        f.cmdAbschluss.PerformClick()
        f.cmdSave.PerformClick()
        Answer(DialogResult.Yes)
        f.cmdClose.PerformClick()
        Assert.Equal({"Sind Sie sicher das Sie den Bericht endgültig abschließen wollen?", "Fehler beim Update", "Fehler beim Update",
                      "Änderungen wurden noch nicht gespeichert. Wollen Sie die Änderungen speichern?", "Fehler beim Update"}, Messages)
        Assert.Equal(0L, Scalar("select count(*) from t_liegenschaft_inventarisierung where abschluss<>0 and id=2"))
        Assert.True(f.panCmd.Enabled AndAlso f.Visible)
        Assert.Equal(DialogResult.None, f.DialogResult)
        Assert.Equal(51, CStr(f.dgMassnahmen.Rows(0).Cells(f.colName.Index).Value).Length)
    End Sub

    ''' <summary>
    ''' Record 3 belongs to '100009-000', and no property 100009 was inserted. Showing the dialog is
    ''' expected to report exactly one load error and leave the buttons disabled, and closing it is
    ''' expected to dispose the form.
    ''' </summary>
    <Fact>
    Public Sub ARecordThatCannotLoadSaysSoStaysLockedAndCloses()
        Sql($"insert into t_liegenschaft_inventarisierung(liegid,jahr,quartal,nameid,abschluss) values ('100009-000',{ThisYear},1,1,1)")
        Dim f As New FInventar(ds, 3, "100009-000", "Bericht", True)
        Show(f, f)
        Assert.StartsWith("Fehler beim Laden der Daten!", Messages.Single)
        Assert.False(f.panCmd.Enabled)
        f.cmdClose.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    ''' <summary>
    ''' The second info button's text is expected to be the only message.
    ''' </summary>
    <Fact>
    Public Sub InfoButtonsShowTheirTexts()
        Dim f = Open()
        f.cmdInfo2.PerformClick()
        Assert.Equal({"Unter diesen Punkt fallen Anlagen, sobald sie benützt werden oder in Betrieb gegangen sind."}, Messages)
    End Sub
End Class
