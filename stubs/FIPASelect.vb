' Stand-in for the TORTERIO host: the person directory's selection dialog, on the table t_person.
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL.Forms

    Public Class FIPASelect
        Inherits Form

        Public Enum FormContent
            All
            AccountantOnly
        End Enum

        Public Enum FormInitialState
            List
            NoList
        End Enum

        Public Enum ExternalActions
            None
            SelectAccountant
        End Enum

        Private ReadOnly grdPersons As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .MultiSelect = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AllowUserToAddRows = False, .RowHeadersVisible = False}
        Private ReadOnly m_PNR As String

        Public Property PNRs As String
        Public Property Names As String

        Public Sub New(PNR As String, Mode As Integer, ds As TORTERIODataSource, Content As FormContent, InitialState As FormInitialState, Actions As ExternalActions)
            m_PNR = PNR
            Text = "Person auswählen"
            Size = New Size(420, 400)
            Dim cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}
            AddHandler cmdOK.Click, AddressOf cmdOK_Click
            Controls.AddRange({grdPersons, cmdOK})
            grdPersons.DataSource = ds.RunQuery("select pnr, name from t_person order by name")
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            For Each row As DataGridViewRow In grdPersons.Rows
                row.Selected = Convert.ToString(row.Cells("pnr").Value) = m_PNR
            Next
        End Sub

        Private Sub cmdOK_Click(sender As Object, e As EventArgs)
            If grdPersons.SelectedRows.Count = 0 Then Exit Sub
            PNRs = Convert.ToString(grdPersons.SelectedRows(0).Cells("pnr").Value)
            Names = Convert.ToString(grdPersons.SelectedRows(0).Cells("name").Value)
            DialogResult = DialogResult.OK
        End Sub
    End Class

End Namespace
