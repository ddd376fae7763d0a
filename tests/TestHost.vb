Imports System.Reflection
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Sets up what the example host sets up, on the test database (see tests/run.sh), and empties its
''' tables; the helpers open the plug-in as the host does and answer message boxes and dialogs.
''' </summary>
Public MustInherit Class TestHost
    Implements IDisposable

    Protected ReadOnly ThisYear As Integer = Now.Year
    Protected ReadOnly ThisQuarter As Integer = (Now.Month + 2) \ 3
    Protected ReadOnly ds As New TORTERIODataSource("Host=localhost;Username=garlaren;Password=garlaren;Database=garlaren_test")
    ''' <summary>The texts of the message boxes shown, in order.</summary>
    Protected ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Queue(Of DialogResult)
    Private ReadOnly DialogActions As New Queue(Of Action(Of Form))
    Private WithEvents BoxTimer As New Timer With {.Interval = 50}

    Protected Sub New()
        ds.ExcecuteNonQuery("truncate t_liegenschaft, t_objekt, t_pm_task, t_pm_event, t_person, t_liegenschaft_inventarisierung, t_liegenschaft_inventar_massnahme restart identity")
        Dim project As New XMLProject
        project.AddDataSource(GarlaRen.My.MySettings.Default.DataSource, ds)
        XMLProject.ActiveProject = project
        PlugInManager.Instance = New PlugInManager
        DRARALIOSecurityProvider.Policies.Clear()
        ' The plug-ins of earlier tests no longer listen to the host's shared events.
        GetType(TORTERIO.SessionService).GetField("SessionValueChangedEvent", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        GetType(XMLProject).GetField("ActiveProjectChangedEvent", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        BoxTimer.Start()
    End Sub

    Protected Sub Sql(Statement As String)
        ds.ExcecuteNonQuery(Statement)
    End Sub

    Protected Function Scalar(Query As String) As Object
        Return ds.GetValue(Query)
    End Function

    ''' <summary>Opens ImmoRepMain in a container form with a menu strip, as the example host does;
    ''' with AllRows, the user then unchecks "Aufforderung vorhanden".</summary>
    Protected Function OpenPlugIn(Optional AllRows As Boolean = False) As ImmoRepMain
        Dim form As New Form With {.Size = New Size(1000, 700)}
        Dim menu As New MenuStrip
        Dim plugIn As New ImmoRepMain With {.ContainerForm = form, .ContainerFormMenu = menu, .PlugInManager = PlugInManager.Instance, .Dock = DockStyle.Fill}
        form.Controls.Add(plugIn)
        form.Controls.Add(menu)
        Show(form, plugIn)
        If AllRows Then
            plugIn.chkRequiredFilter.Checked = False
            Raise(plugIn, "chkRequiredFilter_Click")
        End If
        Return plugIn
    End Function

    Protected Function Show(Of T)(Form As Form, Result As T) As T
        Form.Show()
        Application.DoEvents()
        Return Result
    End Function

    ''' <summary>The answers, in order, to the next message boxes; a box without one gets OK.</summary>
    Protected Sub Answer(ParamArray Results As DialogResult())
        For Each r In Results
            Answers.Enqueue(r)
        Next
    End Sub

    ''' <summary>What to do with the next modal dialog other than a message box.</summary>
    Protected Sub OnDialog(Of T As Form)(Action As Action(Of T))
        DialogActions.Enqueue(Sub(f) Action(DirectCast(f, T)))
    End Sub

    Private Sub BoxTimer_Tick(sender As Object, e As EventArgs) Handles BoxTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.OK)
            ElseIf DialogActions.Count > 0 Then
                DialogActions.Dequeue()(f)
            End If
        Next
    End Sub

    ''' <summary>Calls an event handler of the program, as its control's event would.</summary>
    Protected Shared Sub Raise(Target As Object, Handler As String, Optional e As EventArgs = Nothing, Optional Sender As Object = Nothing)
        Target.GetType.GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Target, {If(Sender, Target), If(e, EventArgs.Empty)})
    End Sub

    Protected Shared Function GridRows(Grid As DataGridView) As List(Of DataRowView)
        Return Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)).ToList
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        BoxTimer.Dispose()
    End Sub
End Class
