' The example host: a stand-in for the TORTERIO host program. It makes the active project from its
' config's data sources, creates GarlaRen's service plug-in, and shows ImmoRepMain in a container
' form. "search Name=Value ..." runs the registered search providers instead and prints their rows;
' "show rkvid;year;quarter" sets the session value VELDEZAInv_ShowQuartal once the plug-in has loaded.
Imports System.Configuration
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure

Module Program

    <STAThread>
    Function Main(args As String()) As Integer
        Dim project As New XMLProject
        For Each cs As ConnectionStringSettings In ConfigurationManager.ConnectionStrings
            project.AddDataSource(cs.Name, New TORTERIODataSource(cs.ConnectionString))
        Next
        XMLProject.ActiveProject = project
        PlugInManager.Instance = New PlugInManager
        PlugInManager.ReportsPath = ConfigurationManager.AppSettings("ReportsPath")
        PlugInManager.AppDataPath = ConfigurationManager.AppSettings("AppDataPath")
        Dim service As New GarlaRen.ImmoRepMain_Service

        If args.Length > 0 AndAlso args(0) = "search" Then Return Search(args.Skip(1))

        Dim form As New Form With {.Text = "Immobilienberichte", .Size = New Size(1000, 700)}
        Dim menu As New MenuStrip
        Dim plugIn As New GarlaRen.ImmoRepMain With {.ContainerForm = form, .ContainerFormMenu = menu, .PlugInManager = PlugInManager.Instance, .Dock = DockStyle.Fill}
        plugIn.InitializePlugIn(Nothing, Nothing)
        form.Controls.Add(plugIn)
        form.Controls.Add(menu)
        form.MainMenuStrip = menu
        If args.Length > 1 AndAlso args(0) = "show" Then
            AddHandler form.Shown, Sub() SessionService.SetValue("VELDEZAInv_ShowQuartal", args(1))
        End If
        Application.Run(form)
        Return 0
    End Function

    Private Function Search(Assignments As IEnumerable(Of String)) As Integer
        For Each provider As Search.SearchProviderBase In PlugInManager.Instance.SearchProviders.Values
            For Each assignment As String In Assignments
                Dim parts As String() = assignment.Split({"="c}, 2)
                Dim parameter = provider.Parameters.FirstOrDefault(Function(p) String.Equals(p.Name, parts(0), StringComparison.OrdinalIgnoreCase))
                If parameter Is Nothing OrElse parts.Length < 2 Then
                    Console.Error.WriteLine("Unbekannter Parameter: " & assignment)
                    Return 2
                End If
                parameter.Value = parts(1)
            Next
            Dim result As DataTable = provider.Search(provider.Parameters).Data
            Console.WriteLine(String.Join(vbTab, result.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
            For Each row As DataRow In result.Rows
                Console.WriteLine(String.Join(vbTab, row.ItemArray))
            Next
        Next
        Return 0
    End Function

End Module
