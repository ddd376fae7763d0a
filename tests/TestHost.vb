Imports System.Reflection
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Sets up what the example host sets up, on the test database (see tests/run.sh), and empties its
''' tables; the helpers open the plug-in as the host does and answer message boxes.
''' </summary>
Public MustInherit Class TestHost
    Implements IDisposable

    Public Shared ReadOnly ConnectionString As String = If(Environment.GetEnvironmentVariable("GARLAREN_TEST_DB"),
        "Host=localhost;Username=garlaren;Password=garlaren;Database=garlaren_test")
    Protected ReadOnly ds As New TORTERIODataSource(ConnectionString)
    Protected ReadOnly Forms As New List(Of Form)
    ''' <summary>The texts of the message boxes shown, in order.</summary>
    Protected ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Queue(Of DialogResult)
    Private WithEvents BoxTimer As New Timer With {.Interval = 50}

    Protected Sub New()
        ds.ExcecuteNonQuery("truncate t_liegenschaft, t_objekt, t_pm_task, t_pm_event, t_person, t_liegenschaft_inventarisierung, t_liegenschaft_inventar_massnahme restart identity")
        Dim project As New XMLProject
        project.AddDataSource(GarlaRen.My.MySettings.Default.DataSource, ds)
        XMLProject.ActiveProject = project
        PlugInManager.Instance = New PlugInManager
        DRARALIOSecurityProvider.Policies.Clear()
        BoxTimer.Start()
    End Sub

    Protected Sub Sql(Statement As String)
        ds.ExcecuteNonQuery(Statement)
    End Sub

    Protected Function Scalar(Query As String) As Object
        Return ds.GetValue(Query)
    End Function

    ''' <summary>Opens ImmoRepMain in a container form with a menu strip, as the example host does.</summary>
    Protected Function OpenPlugIn() As ImmoRepMain
        Dim form As New Form With {.Size = New Size(1000, 700)}
        Dim menu As New MenuStrip
        Dim plugIn As New ImmoRepMain With {.ContainerForm = form, .ContainerFormMenu = menu, .PlugInManager = PlugInManager.Instance, .Dock = DockStyle.Fill}
        form.Controls.Add(plugIn)
        form.Controls.Add(menu)
        Forms.Add(form)
        form.Show()
        Application.DoEvents()
        Return plugIn
    End Function

    ''' <summary>The answers, in order, to the next message boxes; a box without one gets OK.</summary>
    Protected Sub Answer(ParamArray Results As DialogResult())
        For Each r In Results
            Answers.Enqueue(r)
        Next
    End Sub

    Private Sub BoxTimer_Tick(sender As Object, e As EventArgs) Handles BoxTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible Then
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.OK)
            End If
        Next
    End Sub

    Protected Function GridRows(Grid As DataGridView) As List(Of DataRowView)
        Return Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)).ToList
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Forms
            f.Dispose()
        Next
        BoxTimer.Dispose()
    End Sub
End Class
