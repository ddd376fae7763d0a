' Shows and edits one quarterly inventory report of a property: a row of
' t_liegenschaft_inventarisierung picked by m_InventarID, plus its measures in
' t_liegenschaft_inventar_massnahme shown in dgMassnahmen. On load the property header, the
' report's year and quarter, the measures and the free-text fields are read in turn, and a report
' already closed or filed as empty locks every input. Adding or deleting a measure writes to the
' database at once and reloads the grid. Grid edits and the text fields are written only by
' SaveAenderungen, which the save, close, close-out and empty-report buttons all call first. Any
' successful write sets m_Result to OK, which becomes the form's DialogResult on closing; report
' windows opened from here are tracked by ID so they can be arranged together.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports System.Data.Common
Imports TORTERIO.TORTERIO_Theming
Imports System.ComponentModel
Imports System.Linq
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL.Forms
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Xml.XPath
Imports System.Data
Imports System.IO

Public Class FInventar
    Dim m_datasource As XMLStructure.TORTERIODataSource
    Dim m_InventarID As Integer ' t_liegenschaft_inventarisierung.id
    Dim m_liegid As String
    ''' <summary>
    ''' The table bound to dgMassnahmen; LoadMassnahmen replaces it with a fresh query result each
    ''' time, so row states always refer to the latest load.
    ''' </summary>
    Dim m_datatable As New System.Data.DataTable
    ''' <summary>
    ''' Year and quarter of the report, filled by LoadJahrQuartal and passed on by Abschliessen when
    ''' the submission is closed.
    ''' </summary>
    Dim m_Jahr As Integer
    Dim m_Quartal As Integer
    Dim m_Uid As Integer
    Public Const DateTimeFormatStr As String = "dd-MM-yyyy"
    ''' <summary>
    ''' Set by keystrokes in the text fields and the person field, and by modified grid rows found
    ''' on closing; cleared only by a successful SaveAenderungen.
    ''' </summary>
    Dim m_Dirty As Boolean = False
    Dim m_gesperrt As Boolean = False
    ''' <summary>
    ''' Stays None until an insert, delete or save succeeds, then OK; cmdClose and cmdSave hand it
    ''' to the caller as the DialogResult.
    ''' </summary>
    Dim m_Result As DialogResult = DialogResult.None
    ''' <summary>
    ''' Open report windows keyed by their ID; cmdReport stays disabled while this holds any entry.
    ''' </summary>
    Private m_ReportWindows As Dictionary(Of Guid, TORTERIO.BLL.DRARALIO.FReports) = New Dictionary(Of Guid, TORTERIO.BLL.DRARALIO.FReports)

    Private WriteOnly Property TabPanelEnabled() As Boolean
        Set(ByVal value As Boolean)
            EnableDisableControl(tabpanMain, value)
        End Set
    End Property

    ''' <summary>
    ''' Walks the control tree depth first, so nested panels and their children all change state.
    ''' Containers are switched themselves as well as recursed into. A DataGridView is never
    ''' disabled, only made read-only, so it can still be scrolled; dgMassnahmen_CellContentClick
    ''' checks that ReadOnly flag to block deletes on a locked form.
    ''' </summary>
    Private Sub EnableDisableControl(ByVal c As Control, ByVal Value As Boolean)
        For Each ctrl As Control In c.Controls
            If ctrl.Controls.Count > 0 Then
                EnableDisableControl(ctrl, Value)
            End If
            If TypeOf ctrl Is DataGridView = False Then
                ctrl.Enabled = Value
            Else
                DirectCast(ctrl, DataGridView).ReadOnly = Not Value
            End If
        Next
    End Sub

    ''' <summary>
    ''' With AllowWrite False both the tab panel and the button panel start locked; FInventar_Load
    ''' and LoadInfo can only lock further, never unlock.
    ''' </summary>
    Public Sub New(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource, ByVal InventarID As Integer, ByVal LiegID As String, ByVal Inventarname As String, ByVal AllowWrite As Boolean)
        Me.InitializeComponent()
        m_datasource = ds
        m_InventarID = InventarID
        m_liegid = LiegID
        m_Uid = DRARALIOSecurityProvider.CurrentUser.ID
        TabPanelEnabled = AllowWrite
        panCmd.Enabled = AllowWrite
        lbUeberschrift.Text = Inventarname
        ' The grid's columns come from the designer, so only the columns defined there show, bound
        ' by name to the query fields.
        dgMassnahmen.AutoGenerateColumns = False
        DirectCast(hlp, TORTERIO.BLL.TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(ImmoRepMain))
    End Sub

    Private Sub FInventar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Only the first six characters of the property ID are used here. A shorter ID, or no
            ' matching row, throws. The catch then shows the error and locks the form, since the
            ' three loads, and with them the lock of a closed record, are skipped.
            Dim SQL As String = "select wirtschaftskoerper,strasse + ' ' + hausnr + ', ' + plz + ' ' + ort as adresse from t_liegenschaft where liegid ='" & m_liegid.Substring(0, 6).Replace("'", "''") & "'"
            Dim dr As DataRow = m_datasource.RunQuery(SQL).Rows(0)
            lbNameLieg.Text = "Name der Liegenschaft: " & dr("wirtschaftskoerper").ToString
            lbLiegAdresse.Text = "Adresse: " & dr("adresse").ToString
            ' Each of the three loaders catches and reports its own errors, so a failure inside
            ' one of them does not reach the catch below and the remaining loaders still run.
            ' LoadInfo comes last because it may lock the form for a closed or empty report.
            LoadJahrQuartal()
            LoadMassnahmen()
            LoadInfo()
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Daten!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
            panCmd.Enabled = False
            TabPanelEnabled = False
        End Try
    End Sub

    Private Sub LoadJahrQuartal()
        Try
            Dim SQL As String = "select Jahr,Quartal from t_liegenschaft_inventarisierung where id=" & m_InventarID
            Dim dr As DataRow = m_datasource.RunQuery(SQL).Rows(0)
            ' A report id with no row throws on Rows(0); the message is shown and m_Jahr and
            ' m_Quartal stay 0.
            m_Jahr = CInt(dr("Jahr"))
            m_Quartal = CInt(dr("Quartal"))
        Catch ex As Exception
            MsgBox("Fehler beim laden der Daten!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try

    End Sub

    Private Sub LoadMassnahmen()
        Try
            Dim SQL As String = "select * from t_liegenschaft_inventar_massnahme where inventarid=" & m_InventarID
            Dim dt As DataTable = m_datasource.RunQuery(SQL)
            ' Rebinding replaces the grid's whole table, so grid edits not yet saved are dropped
            ' whenever this runs after an insert or delete.
            dgMassnahmen.DataSource = dt
            m_datatable = dt
        Catch ex As Exception
            MsgBox("Fehler beim laden der Maßnahmendaten!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    Private Sub LoadInfo()
        Try
            ' Null close-out and empty-report flags are read as 0, so the checks further down
            ' compare numbers and never DBNull.
            Dim SQL As String = "select Betriebsinfo,SonstigeInfo,schaden,Persname,pnr,case when abschluss is null then 0 else abschluss end as abschluss," & vbNewLine
            SQL &= "case when leermeldung is null then 0 else leermeldung end as leermeldung,jahr,quartal,liegid from t_liegenschaft_inventarisierung where id = " & m_InventarID
            Dim dtInfo As DataTable = m_datasource.RunQuery(SQL)
            If dtInfo.Rows.Count > 0 Then
                Dim dr As DataRow = dtInfo.Rows(0)
                tbBetriebsInfo.Text = dr("Betriebsinfo").ToString
                tbSonstigeInfo.Text = dr("SonstigeInfo").ToString
                tbSchaden.Text = dr("schaden").ToString

                If dr("persname").ToString = String.Empty Then
                    'Falls noch kein InventarVantwortlicher eingetragen ist (die erste Saveaktion gemacht wird), 
                    'wird der Name des letzten Verantwortlichen des Vorquartales übernommen.

                    Dim vJahr = CStr(dr("jahr"))
                    Dim vQuartal = CStr(dr("quartal"))
                    ' Steps back one quarter: quarter 3 of a year gives quarter 2 of the same
                    ' year, and quarter 1 gives quarter 4 of the year before.
                    If vQuartal = 2 Or vQuartal = 3 Or vQuartal = 4 Then
                        vQuartal -= 1
                    ElseIf vQuartal = 1 Then
                        vJahr -= 1
                        vQuartal = 4
                    End If
                    Dim SQLCommand = "select * from T_LIEGENSCHAFT_INVENTARISIERUNG where liegid='" & dr("liegid").ToString.Replace("'", "''") & "' and jahr='" & vJahr.Replace("'", "''") & "' and quartal='" & vQuartal.Replace("'", "''") & "'"
                    Dim dt = m_datasource.RunQuery(SQLCommand)
                    ' If the previous quarter has no report, the person field stays empty and
                    ' CheckInvPers will ask for one before close-out.
                    If dt.Rows.Count > 0 Then
                        Dim dr_prev As DataRow = dt.Rows(0)
                        tbPersname.Text = dr_prev("Persname").ToString
                        tbPersname.Tag = dr_prev("PNR").ToString
                    End If
                Else
                    tbPersname.Text = dr("Persname").ToString
                    tbPersname.Tag = dr("PNR").ToString
                End If

                ' A closed or empty report cannot be edited here. The header shows which flag is
                ' set; a report filed as empty has both flags, because cmdLeermeldung_Click sets
                ' both, and so gets both suffixes.
                If dr("abschluss") <> 0 OrElse dr("leermeldung") <> 0 Then
                    panCmd.Enabled = False
                    TabPanelEnabled = False
                    lbUeberschrift.Text &= IIf(dr("abschluss") <> 0, " (Abgeschlossen)", "")
                    lbUeberschrift.Text &= IIf(dr("leermeldung") <> 0, " (Leermeldung)", "")
                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Daten!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Dim stateChanged As DataRowState
        ' Commits a cell still in edit mode to its row, so a change typed into the current cell
        ' counts as Modified in the loop below.
        BindingContext(m_datatable).EndCurrentEdit()

        ' Only rows in the Modified state mark the form dirty. Inserted and deleted measures are
        ' already in the database, and the reload leaves every row Unchanged.
        For Each row As DataRow In m_datatable.Rows

            stateChanged = row.RowState
            Select Case stateChanged

                Case DataRowState.Modified
                    m_Dirty = True

            End Select
        Next
        ' While m_gesperrt is True this click neither saves nor closes the form.
        If Not m_gesperrt Then
            If m_Dirty Then
                ' Answering No closes without saving; the grid and text edits are lost, and
                ' m_Result still reports earlier inserts or deletes.
                If MsgBox("Änderungen wurden noch nicht gespeichert. Wollen Sie die Änderungen speichern?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                    ' A failed save keeps the form open with the edits, in place of the button's
                    ' DialogResult of OK.
                    If Not SaveAenderungen() Then
                        DialogResult = DialogResult.None
                        Exit Sub
                    End If
                End If
                DialogResult = m_Result
                Close()
            Else
                DialogResult = m_Result
                Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The form stays open with the edits when the save failed.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        If Not SaveAenderungen() Then Exit Sub
        DialogResult = m_Result
        Close()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        InsertMassnahme()
    End Sub

    Private Sub cmdLeermeldung_Click(sender As Object, e As EventArgs) Handles cmdLeermeldung.Click
        Try
            If Not CheckInvPers() Then
                Exit Sub
            End If
            ' An empty report is allowed only while both info text boxes are empty and the grid
            ' shows no rows; the damage field is not checked.
            If tbBetriebsInfo.Text <> String.Empty OrElse tbSonstigeInfo.Text <> String.Empty OrElse dgMassnahmen.Rows.Count > 0 Then
                MsgBox("Es wurden bereits Eingagben getätigt - Meldung kann leider nicht mehr als Leermeldung abgeschlossen werden!", MsgBoxStyle.Information, "Leermeldung...")
                Exit Sub
            End If
            If MsgBox("Wollen Sie wirklich diese Meldung als Leermeldung abschließen?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Leermeldung...") = MsgBoxResult.Yes Then
                ' The save runs first so the person name and PNR are stored before the report is
                ' locked. SaveAenderungen shows its own errors; if it failed, no flag is written.
                If Not SaveAenderungen() Then Exit Sub
                ' Sets the empty-report flag first, then closes the report through Abschliessen,
                ' so an empty report is also closed out. Locking the panels afterwards matches
                ' what LoadInfo does when the form is reopened.
                LeerMeldung()
                Abschliessen()

                TabPanelEnabled = False
                panCmd.Enabled = False
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren der Tabelle, Spalte Leermeldung!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub cmdAbschluss_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbschluss.Click
        Try
            If Not CheckInvPers() Then
                Exit Sub
            End If
            If MsgBox("Sind Sie sicher das Sie den Bericht endgültig abschließen wollen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Abschließen...") = MsgBoxResult.Yes Then
                ' A failed save leaves the report open and editable; only after a save succeeds is
                ' the close-out flag written.
                If Not SaveAenderungen() Then Exit Sub
                Abschliessen()
                TabPanelEnabled = False
                panCmd.Enabled = False
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Aktualisieren der Tabelle, Spalte Abschluß!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End Try

    End Sub

    ''' <summary>
    ''' A name typed by hand is accepted without a personnel number; only an empty or blank field is
    ''' refused.
    ''' </summary>
    Private Function CheckInvPers() As Boolean
        If tbPersname.Text.Trim = String.Empty Then
            MsgBox("Bitte geben Sie einen Inventarbeauftragten ein!", MsgBoxStyle.Exclamation, "Speichern...")
            Return False
        Else
            Return True
        End If
    End Function


    Private Sub dgMassnahmen_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMassnahmen.CellContentClick
        Try
            ' A header click has RowIndex -1 and a row-header click has ColumnIndex -1; both are
            ' ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If Not dgMassnahmen.ReadOnly Then
                    Dim dgr = dgMassnahmen.Rows(e.RowIndex)
                    If dgMassnahmen.Columns(e.ColumnIndex).Name = colDel.Name Then
                        If MsgBox("Wollen Sie diese Maßnahme wirklich löschen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Löschen...") = MsgBoxResult.Yes Then
                            ' The id is read from the hidden colautoid column. The reload
                            ' afterwards rebuilds the grid from the database.
                            DeleteMassnahme(CInt(dgr.Cells(colautoid.Name).Value))
                            LoadMassnahmen()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Maßnahme!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub


    Private Sub InsertMassnahme()
        Try
            ' No trimming: a name of only spaces passes this check.
            If tbMassnahme.Text = String.Empty Then
                MsgBox("Maßnahme muß ausgefüllt werden.", MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            End If
            ' Measure names must be unique within one report. The count query matches the exact
            ' name for this report only, so the same name may appear in other reports.
            Dim sameNameCount = m_datasource.GetValue("select Count(name) from t_liegenschaft_inventar_massnahme where name='" & tbMassnahme.Text.Replace("'", "''") & "' and inventarID=" & m_InventarID)
            If Not sameNameCount Is Nothing Then
                If sameNameCount > 0 Then
                    MsgBox("Maßnahme bereits vorhanden. Bitte wählen Sie einen Anderen Namen aus.", MsgBoxStyle.Exclamation, Nothing)
                    Exit Sub
                End If
            End If
            ' The in-construction check box is stored as 1 or 0, built into the SQL text; the name
            ' and both dates are sent as parameters.
            Dim iBau As Integer = IIf(chkinBau.Checked, 1, 0)
            Dim SQLoperator As String = "insert into t_liegenschaft_inventar_massnahme(inventarid,name,inbau,inbetrieb,abgeschlossen,cruid,crdat,chuid,chdat) "
            SQLoperator &= " values(" & m_InventarID & ",@name4," & iBau & ",@dtbetrieb4,@abgeschlossen4," & m_Uid & ",Getdate()," & m_Uid & ",GetDate())"
            Dim paramName As DbParameter = m_datasource.GetNewParameter("name4", tbMassnahme.Text)
            Dim paramBetrieb As DbParameter = m_datasource.GetNewParameter("dtbetrieb4", System.DBNull.Value)
            ' A date is saved only when its text box has text. That text is written by the
            ' picker's ValueChanged handler and cleared by Delete or Backspace, so an empty text
            ' box means no date even though the picker still holds a value.
            If tbBetrieb.Text <> String.Empty Then
                paramBetrieb.Value = dtpBetrieb.Value
            End If
            ' The type is set after the value so that a DBNull parameter is also sent as a
            ' DateTime.
            paramBetrieb.DbType = DbType.DateTime
            Dim paramAbgeschlossen As DbParameter = m_datasource.GetNewParameter("abgeschlossen4", System.DBNull.Value)
            If tbAbgeschlossen.Text <> String.Empty Then
                paramAbgeschlossen.Value = dtpAbgeschlossen.Value
            End If
            paramAbgeschlossen.DbType = DbType.DateTime
            m_datasource.ExcecuteNonQuery(SQLoperator, New DbParameter() {paramName, paramBetrieb, paramAbgeschlossen})
            ' The insert is written to the database at once, so the caller is told of a change
            ' even if the form is later closed without saving.
            m_Result = DialogResult.OK
            LoadMassnahmen()
        Catch ex As Exception
            MsgBox("Fehlermeldung:" & ex.Message)
        End Try
    End Sub

    Private Sub DeleteMassnahme(ByVal id As Integer)
        Try
            ' Runs the delete through RunQuery; on success the caller will see OK, and on failure
            ' only a message is shown and the grid reload still follows.
            m_datasource.RunQuery("delete from t_liegenschaft_inventar_massnahme where id=" & id)
            m_Result = DialogResult.OK
        Catch ex As Exception
            MsgBox("Fehler beim löschen.", MsgBoxStyle.Critical, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every statement ran. Modified grid rows are each written with their
    ''' own command and an open and close of the connection; afterwards the report's text fields,
    ''' person name and personnel number are written in one update. A modified row whose name is
    ''' empty is skipped with a message, and the save still goes on and returns True. Any exception
    ''' closes the connection, shows a message and returns False, and updates already run are not
    ''' undone.
    ''' </summary>
    Private Function SaveAenderungen() As Boolean
        Try
            BindingContext(m_datatable).EndCurrentEdit()
            For Each dr As DataRow In m_datatable.Rows
                Dim stateChanged = dr.RowState
                Select Case stateChanged
                    Case DataRowState.Modified
                        If dr("name").ToString = String.Empty Then
                            MsgBox("Maßnahme muß ausgefüllt werden.", MsgBoxStyle.Exclamation, Nothing)
                            Continue For
                        End If
                        m_datasource.OpenConnection()
                        Dim DBcmd As DbCommand = m_datasource.Connection.CreateCommand
                        Dim iBau As Integer
                        ' The grid's check box column yields a Boolean, mapped to the 1 or 0 the
                        ' table stores.
                        If dr("inbau") = True Then
                            iBau = 1
                        Else
                            iBau = 0
                        End If
                        Dim sql As String = "update t_liegenschaft_inventar_massnahme set name=@name2,inbau=" & iBau & ", inbetrieb =@dtbetrieb2 "
                        sql &= ",abgeschlossen=@abgeschlossen2, chuid=" & m_Uid & ",chdat=getdate() where id=" & dr("id")
                        DBcmd.CommandText = sql
                        DBcmd.Parameters.Add(m_datasource.GetNewParameter("name2", dr("name").ToString))
                        Dim param As DbParameter
                        ' A cleared date cell holds DBNull, whose text is empty, so it is written
                        ' as NULL and not as a date.
                        If dr("inbetrieb").ToString = String.Empty Then
                            param = m_datasource.GetNewParameter("dtbetrieb2", System.DBNull.Value)
                        Else
                            param = m_datasource.GetNewParameter("dtbetrieb2", dr("inbetrieb"))
                        End If
                        param.DbType = DbType.DateTime
                        DBcmd.Parameters.Add(param)
                        If dr("abgeschlossen").ToString = String.Empty Then
                            param = m_datasource.GetNewParameter("abgeschlossen2", System.DBNull.Value)
                        Else
                            param = m_datasource.GetNewParameter("abgeschlossen2", dr("abgeschlossen"))
                        End If
                        param.DbType = DbType.DateTime
                        DBcmd.Parameters.Add(param)
                        DBcmd.ExecuteNonQuery()
                        DBcmd.Dispose()
                        m_datasource.CloseConnection()
                End Select
            Next

            Dim SQL1 As String = "update t_liegenschaft_inventarisierung set betriebsinfo=@betriebsinfo" & vbNewLine
            SQL1 &= ",sonstigeInfo=@sonstigeinfo,chuid=" & m_Uid & ",chdat=getdate(),persname=@persname, pnr=@pnr" & vbNewLine
            SQL1 &= ",Schaden=@schaden" & vbNewLine
            SQL1 &= "where id = " & m_InventarID

            m_datasource.OpenConnection()
            Dim DBcmd2 As DbCommand = m_datasource.Connection.CreateCommand
            DBcmd2.CommandText = SQL1
            DBcmd2.Parameters.Add(m_datasource.GetNewParameter("betriebsinfo", tbBetriebsInfo.Text))
            DBcmd2.Parameters.Add(m_datasource.GetNewParameter("sonstigeinfo", tbSonstigeInfo.Text))
            DBcmd2.Parameters.Add(m_datasource.GetNewParameter("persname", tbPersname.Text))
            ' The person number lives in the name box's Tag. Convert.ToString turns a missing Tag
            ' into an empty string, so a name typed by hand is saved with an empty number.
            DBcmd2.Parameters.Add(m_datasource.GetNewParameter("pnr", Convert.ToString(tbPersname.Tag)))
            DBcmd2.Parameters.Add(m_datasource.GetNewParameter("schaden", tbSchaden.Text))
            DBcmd2.ExecuteNonQuery()
            DBcmd2.Dispose()
            m_datasource.CloseConnection()

            m_Dirty = False
            m_Result = DialogResult.OK
            Return True
        Catch ex As Exception
            m_datasource.CloseConnection()
            MsgBox("Fehler beim Update", MsgBoxStyle.Critical, Nothing)
            Return False
        End Try
    End Function

    Private Sub Abschliessen()
        ' Sets the close-out flag, then hands the property id with the year and quarter from
        ' LoadJahrQuartal to ImmoRepMain.CloseSubmission.
        m_datasource.ExcecuteNonQuery("update T_LIEGENSCHAFT_INVENTARISIERUNG set abschluss=1 where id =" & m_InventarID)

        ImmoRepMain.CloseSubmission(m_datasource, m_liegid, m_Jahr, m_Quartal)

    End Sub

    Private Sub LeerMeldung()
        m_datasource.ExcecuteNonQuery("update T_LIEGENSCHAFT_INVENTARISIERUNG set leermeldung=1 where id =" & m_InventarID)
    End Sub

    Private Sub dtpBetrieb_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBetrieb.ValueChanged
        ' The picker has no empty state, so this text box holds the date actually used;
        ' InsertMassnahme checks the text and not the picker.
        tbBetrieb.Text = dtpBetrieb.Value.ToString(DateTimeFormatStr)
    End Sub

    Private Sub dtpAbgeschlossen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpAbgeschlossen.ValueChanged
        tbAbgeschlossen.Text = dtpAbgeschlossen.Value.ToString(DateTimeFormatStr)
    End Sub

    Private Sub DateTextBoxesKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbAbgeschlossen.KeyDown, tbBetrieb.KeyDown
        ' Delete or Backspace clears the whole date text at once, so the date is no longer saved.
        If e.KeyData = Keys.Delete OrElse e.KeyData = Keys.Back Then
            Try
                DirectCast(sender, TextBox).Text = String.Empty
            Catch ex As Exception
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Any keystroke in these fields marks the form dirty, even one that does not change the text.
    ''' </summary>
    Private Sub tbInfo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbSonstigeInfo.KeyPress, tbBetriebsInfo.KeyPress, tbSchaden.KeyPress
        m_Dirty = True
    End Sub

    Private Sub cmdPersAuswahl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPersAuswahl.Click
        ' The dialog opens with the current personnel number; on OK both number and name are taken
        ' from it, replacing any text typed by hand.
        Dim ff As New TORTERIO.BLL.Forms.FIPASelect(CStr(tbPersname.Tag), 1, m_datasource, FIPASelect.FormContent.AccountantOnly, FIPASelect.FormInitialState.NoList, FIPASelect.ExternalActions.SelectAccountant)
        If ff.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            tbPersname.Tag = ff.PNRs
            tbPersname.Text = ff.Names
        End If
    End Sub

    Private Sub tbPersname_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbPersname.KeyPress
        ' A name picked from the selection dialog carries its personnel number in Tag. Answering
        ' Yes drops that link and lets the key through; No swallows the key, so the name keeps its
        ' number.
        If tbPersname.Tag <> String.Empty Then
            If MsgBox("Achtung, der Bezug zur IPA Datenbank wird gelöscht falls Sie in diesem Feld händische Eingaben tätigen!" & vbNewLine & "Wollen Sie den Bezug wirklich aufheben?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, "Person bearbeiten...") = MsgBoxResult.Yes Then
                tbPersname.Tag = ""
                m_Dirty = True
            Else
                e.Handled = True
                m_Dirty = True
            End If
        End If
    End Sub

    Private Sub Infos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInfo1.Click, cmdInfo2.Click, cmdInfo3.Click
        Dim txt As String = ""
        ' The last character of the button name picks the text, so cmdInfo2 shows the second
        ' entry; a name ending in anything else shows an empty box.
        Select Case Strings.Right(DirectCast(sender, Control).Name, 1)
            Case "1"
                txt = "Unter Punkt 1 sind Erhaltungs-, Instandhaltungs- und Investitionsmaßnahmen anzuführen, die nicht" & vbNewLine
                txt &= "über die Arbeitsgruppe GBM-Bautechnik abgewickelt werden" & vbNewLine
                txt &= "(dh die Auftragsvergabe erfolgt nicht durch GBM-Bautechnik)" & vbNewLine
            Case "2"
                txt = "Unter diesen Punkt fallen Anlagen, sobald sie benützt werden oder in Betrieb gegangen sind."
            Case "3"
                txt = "Unter Punkt 3 sind allfällige weitere Veränderungen anzuführen, sofern sie nicht bereits unter Pkt. 1-2" & vbNewLine
                txt &= "angeführt worden sind." & vbNewLine
                txt &= "Insbesondere zählt dazu das Ausscheiden (zB duch Abriß, Vernichtung) von Gebäuden," & vbNewLine
                txt &= " Gebäudeteilen (auch Anbauten, Unterstände, Lagerhallen, udgl.) und sonstigem VELDEZA-Inventar."
        End Select

        MsgBox(txt, MsgBoxStyle.Information, "Info...")
    End Sub

    Private Sub cmdReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        Dim reportsPath As String = TORTERIO.PlugInLib.PlugInManager.ReportsPath
        ' The report is started with the fixed report name below and this report's id as its only
        ' SQL parameter, and the user cannot pick another report.
        Dim r As New TORTERIO.BLL.DRARALIO.FReports(reportsPath, "IMOREP", New String() {"000000-000"}, m_datasource.Connection,
                                           "", DRARALIOSecurityProvider.CurrentUser.Name, ReportWindowStyle.MultipleReports, EnumReportAusgabe.Standardausgabe)

        r.Filter = TORTERIO.BLL.DRARALIO.FReports.FilterScope.VELDEZASublist
        r.SQLParameters.Add("@inventarids", CStr(m_InventarID))

        r.SelectedReport = "Inventarisierung Immobilie"
        r.SelectReportEnabled = False

        AddHandler r.FormClosing, AddressOf ReportFormClosing
        AddHandler r.ArrangeReportWindows, AddressOf ArrangeReportWindows
        AddHandler r.MinimizeReportWindows, AddressOf MinimizeWindows
        AddHandler r.RestoreReportWindows, AddressOf RestoreWindows
        ' Registered before showing, so ReportFormClosing and the window-arranging handlers
        ' already see the new window.
        m_ReportWindows.Add(r.ID, r)


        r.StartPosition = FormStartPosition.CenterScreen
        r.Show()
        cmdReport.Enabled = False
        r.RunReport()
    End Sub

    Private Sub ReportFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim report As TORTERIO.BLL.DRARALIO.FReports = DirectCast(sender, TORTERIO.BLL.DRARALIO.FReports)
            Dim ID As Guid = report.ID
            ' A window whose Tag is "IGNORE" stays in the dictionary when it closes, so the button
            ' stays disabled while it is counted.
            If m_ReportWindows.ContainsKey(ID) AndAlso report.Tag <> "IGNORE" Then
                m_ReportWindows.Remove(ID)
            End If

            ' Re-enables the report button only when no tracked window is left.
            cmdReport.Enabled = m_ReportWindows.Count = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ArrangeReportWindows(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim s As Screen = Screen.FromHandle(DirectCast(sender, TORTERIO.BLL.DRARALIO.FReports).Handle)

        Dim widthScreen As Double = s.WorkingArea.Width
        Dim CountWindows As Integer = Me.m_ReportWindows.Count

        ' Splits the screen's working area into equal columns, one per tracked window; for
        ' example, a width of 1920 and two windows give two 960-wide windows at x 0 and x 960,
        ' each at full working-area height.
        Dim width As Integer = CInt(widthScreen / CountWindows)
        Dim index As Integer = 0

        For Each f As Form In m_ReportWindows.Values
            ' A maximized or minimized window ignores new bounds, so each window is first set back
            ' to normal.
            f.WindowState = FormWindowState.Normal
            f.Location = New Point(width * index, 0)
            f.Size = New Size(width, s.WorkingArea.Height)
            index += 1
        Next
    End Sub

    Private Sub MinimizeWindows(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each f As Form In m_ReportWindows.Values
            f.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub RestoreWindows(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each f As Form In m_ReportWindows.Values
            f.WindowState = FormWindowState.Normal
        Next
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ' Opens the program's compiled help file from the application data folder at the topic for
        ' this form.
        Help.ShowHelp(Me, IO.Path.Combine(PlugInLib.PlugInManager.AppDataPath, "Help\Hilfesystem.chm"), HelpNavigator.Topic, "ms-its:hilfesystem.chm::/LiegInventarisierung.chm::/LiegInventarisierung.htm#LiegOeffnen")
    End Sub


End Class
