' A user control that lists the inventory quarter entries of one property from
' t_liegenschaft_inventarisierung and lets the user add an entry, delete an open one, open one in
' the FInventar dialog, or reopen a closed one from the context menu. The constructor stores the
' data source and applies the write rights; the host then calls SelectLiegObj, whose normalized id
' in m_RKVId is used by every later load, insert and dialog. Rows whose Abschluss is nonzero lose
' their delete button. That cell swap is made in FillGrid, repeated after a column header click
' and undone when a row is reopened.
Imports System.Windows.Forms
Imports TORTERIO.Oracle
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
Imports TORTERIO.Forms
Imports TORTERIO.Environment
Imports System.IO
Imports System.Data.SqlClient

Public Class ucInventarUebersicht
    ''' <summary>
    ''' Data source shared by every query and passed on to the FInventar dialog.
    ''' </summary>
    Friend m_ds As TORTERIODataSource
    ''' <summary>
    ''' Set only by SelectLiegObj, so that must run before the user adds an entry or opens one.
    ''' </summary>
    Private m_RKVId As String
    Public Const DateTimeFormatStr As String = "yyyy"
    ''' <summary>
    ''' Raised after the insert in SaveInventar or the deletes in DeleteInventar run without an
    ''' exception; reopening a row does not raise it.
    ''' </summary>
    Public Event DataChanged As EventHandler
    Sub New(ByVal ds As TORTERIODataSource, ByVal AllowWrite As Boolean, ByVal GroupLevel As Integer)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.m_ds = ds
        ' Runs after InitializeComponent because it reads the designer's buttons, grid columns and
        ' context menu.
        Call ApplyRights(AllowWrite, GroupLevel)

        ' Only the designer columns are shown, so the computed Name column reaches the grid
        ' through those columns and not through generated ones.
        Me.dgInventar.AutoGenerateColumns = False
        Me.hlp.HelpNamespace = TORTERIO.PlugInLib.PlugInManager.OnlineHelpURL & "LiegInventarisierung/LiegInventarisierung"

        CType(Me.hlp, TORTERIO.BLL.TORTERIOHelpProvider).InitializeHelpNamespaceFromType(GetType(ImmoRepMain))
    End Sub

    Private Sub ucInventarUebersicht_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Index 0 is the first quarter; SaveInventar stores SelectedIndex + 1.
        Me.cmbQuartal.SelectedIndex = 0
        ' The list covers nine years, from four before the current year Y to four after it, so
        ' index 4 selects Y.
        Me.cmbJahr.Items.Add(Now.Year - 4)
        Me.cmbJahr.Items.Add(Now.Year - 3)
        Me.cmbJahr.Items.Add(Now.Year - 2)
        Me.cmbJahr.Items.Add(Now.Year - 1)
        Me.cmbJahr.Items.Add(Now.Year)
        Me.cmbJahr.Items.Add(Now.Year + 1)
        Me.cmbJahr.Items.Add(Now.Year + 2)
        Me.cmbJahr.Items.Add(Now.Year + 3)
        Me.cmbJahr.Items.Add(Now.Year + 4)
        Me.cmbJahr.SelectedIndex = 4
    End Sub

    Private Sub ApplyRights(ByVal AllowWrite As Boolean, ByVal GroupLevel As Integer)
        Me.cmdAdd.Enabled = AllowWrite
        ' The delete column appears only when GroupLevel is at most 100 and writing is allowed.
        If GroupLevel <= 100 Then
            Me.dgInventar.Columns("colDel").Visible = AllowWrite
        Else
            Me.dgInventar.Columns("colDel").Visible = False
        End If
        Me.dgInventar.ReadOnly = Not AllowWrite
        Me.cmbQuartal.Enabled = AllowWrite
        Me.cmbJahr.Enabled = AllowWrite
        ' The admin context menu with the reopen item is attached only for GroupLevel at most 100,
        ' whatever AllowWrite is.
        Me.dgInventar.ContextMenuStrip = IIf(GroupLevel <= 100, Me.cmnuAdmin, Nothing)
    End Sub

    Sub SelectLiegObj(ByVal RKVId As String)
        ' A six-character id gets the suffix, so "123456" becomes "123456-000"; ids of any other
        ' length stay as given.
        Me.m_RKVId = IIf(RKVId.Length = 6, RKVId + "-000", RKVId)
        Call Me.FillGrid(Me.m_RKVId)
    End Sub

    Private Sub FillGrid(ByVal RKVId As String)
        Dim sql As String
        Dim dt As DataTable
        Try
            sql = "select * from t_liegenschaft_inventarisierung where liegid='" + Replace(RKVId, "'", "''") + "'"

            dt = Me.m_ds.RunQuery(sql)
            ' Removing the column first lets FillGrid run again on the same table without a
            ' duplicate-column error.
            If dt.Columns.Contains("Name") Then dt.Columns.Remove("Name")
            ' Example: JAHR 2026, Quartal 3, NameId 1 gives "2026-3.Quartal-1".
            dt.Columns.Add("Name", GetType(String), "JAHR + '-' + Quartal + '.Quartal-' + NameId")
            ' The name text starts with the year, so later years come first.
            dt.DefaultView.Sort = "Name DESC"
            Me.dgInventar.DataSource = dt
            For Each row As DataGridViewRow In Me.dgInventar.Rows
                ' A closed entry gets a read-only text cell in place of the delete image, which
                ' hides its delete button.
                If CType(row.DataBoundItem, DataRowView).Row("Abschluss") <> 0 Then
                    row.Cells(colDel.Name) = New DataGridViewTextBoxCell()
                    row.Cells(colDel.Name).ReadOnly = True
                End If
            Next

            Me.dgInventar.Refresh()
            Me.dgInventar.EndEdit()

        Catch ex As Exception
            MsgBox("Fehler beim laden der Quartalsdaten." + ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Call Me.SaveInventar()
        ' Reloads the grid so the new row and its computed name appear.
        Call Me.FillGrid(Me.m_RKVId)
    End Sub

    Friend Sub dgInventar_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgInventar.CellContentClick
        Try

            If (e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0) Then
                Dim dgr As DataGridViewRow = Me.dgInventar.Rows(e.RowIndex)
                Select Case Me.dgInventar.Columns(e.ColumnIndex).Name
                    Case Me.colDel.Name
                        ' The Abschluss check is repeated here, so a closed row is never deleted
                        ' even if its cell is clicked.
                        If CType(dgr.DataBoundItem, DataRowView).Row("Abschluss") = 0 AndAlso MsgBox("Wollen Sie den Eintrag wirklich löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                            ' The grid row is removed only after the database delete succeeds,
                            ' with no reload.
                            If Me.DeleteInventar(CInt(dgr.Cells(Me.colautoid.Name).Value)) Then
                                Me.dgInventar.Rows.RemoveAt(e.RowIndex)
                            End If
                        End If
                    Case Me.colName.Name
                        ' The last argument lets the dialog edit only when the grid is writable;
                        ' the grid reloads only when the dialog returns OK.
                        With New FInventar(Me.m_ds, CInt(dgr.Cells(Me.colautoid.Name).Value), m_RKVId, CStr(dgr.Cells(Me.colName.Name).Value), Not Me.dgInventar.ReadOnly)
                            .Icon = My.Resources.alsavex_24
                            .StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
                            If .ShowDialog = DialogResult.OK Then
                                Call Me.FillGrid(m_RKVId)
                            End If

                        End With
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Function DeleteInventar(ByVal Id As Integer) As Boolean
        Try
            Me.m_ds.ExcecuteNonQuery("delete from t_liegenschaft_inventarisierung where id=" & Id)
            ' The second statement removes the entry's measures; if it throws, the first delete
            ' has already run and the method still returns False.
            Me.m_ds.ExcecuteNonQuery("delete from t_liegenschaft_inventar_massnahme where inventarid =" & Id)
            RaiseEvent DataChanged(Me, EventArgs.Empty)
            Return True
        Catch ex As Exception
            MsgBox("Fehler beim löschen.", MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    Private Sub SaveInventar()
        Try
            ' Next running number within property, year and quarter. Example: existing 1 and 2
            ' give 3. With no rows, Max returns NULL, so NameId is set to 1.
            Dim NameId As Object = Me.m_ds.GetValue("SELECT Max(NameId)+1 FROM T_LIEGENSCHAFT_INVENTARISIERUNG WHERE LIEGID='" & Replace(Me.m_RKVId, "'", "''") & "' AND JAHR=" & Me.cmbJahr.Text & " AND QUARTAL=" & CStr(Me.cmbQuartal.SelectedIndex + 1))
            If IsDBNull(NameId) OrElse NameId Is Nothing Then NameId = 1
            ' The current user is written as both creator and last changer.
            Dim PersId As Integer = DRARALIOSecurityProvider.CurrentUser.ID
            Dim sql As String = "insert into t_liegenschaft_inventarisierung(liegid,Jahr,Quartal,NameId,Abschluss,cruid,crdat,chuid,chdat)" & vbNewLine
            ' The new entry starts open with Abschluss 0; the year comes from the combo text and
            ' the quarter from the index plus one.
            sql &= "VALUES ('" & Replace(Me.m_RKVId, "'", "''") & "'," & Me.cmbJahr.Text & "," & CStr(Me.cmbQuartal.SelectedIndex + 1) & "," & NameId & ",0," & PersId & ",GetDate()," & PersId & ",GetDate() )"
            Me.m_ds.ExcecuteNonQuery(sql)
            RaiseEvent DataChanged(Me, EventArgs.Empty)

        Catch ex As Exception
            MsgBox("Fehler beim Speichern", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' With this handler attached, the grid does not show its default error dialog for binding
    ''' errors.
    ''' </summary>
    Private Sub dgInventar_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgInventar.DataError
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        Help.ShowHelp(Me, Path.Combine(PlugInManager.AppDataPath, "Help\Hilfesystem.chm"), HelpNavigator.Topic, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm#LiegImmo")
    End Sub

    Private Sub mnuAbschlussAufheben_Click(sender As Object, e As EventArgs) Handles mnuAbschlussAufheben.Click
        ' Only the first selected row is reopened.
        If Me.dgInventar.SelectedRows.Count > 0 Then
            Dim dRowView As DataRowView = Me.dgInventar.SelectedRows(0).DataBoundItem
            ' Both flags are cleared in the database and then in the bound row, and the image cell
            ' is put back, so the grid matches without a reload.
            Me.m_ds.ExcecuteNonQuery("update T_LIEGENSCHAFT_INVENTARISIERUNG set abschluss=0, leermeldung=0 where id =" & dRowView.Item("ID"))
            dRowView.Item("Abschluss") = False
            dRowView.Item("Leermeldung") = False
            Me.dgInventar.SelectedRows(0).Cells(colDel.Name) = New DataGridViewImageCell
            Me.dgInventar.SelectedRows(0).Cells(colDel.Name).Value = Me.colDel.Image
            Me.dgInventar.Refresh()
        End If

    End Sub

    Private Sub dgInventar_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgInventar.ColumnHeaderMouseClick
        For Each row As DataGridViewRow In Me.dgInventar.Rows
            ' Same cell swap as in FillGrid, run again after a header click because sorting the
            ' bound data rebuilds the rows.
            If CType(row.DataBoundItem, DataRowView).Row("Abschluss") <> 0 Then
                row.Cells(colDel.Name) = New DataGridViewTextBoxCell()
                row.Cells(colDel.Name).ReadOnly = True
            End If
        Next
    End Sub
End Class
