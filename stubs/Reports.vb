' Stand-in for the TORTERIO host: its report window. No report renderer here: a report is an SQL
' file <ReportsPath>\<category>\<name>.sql whose rows are shown in a grid.
Imports System.Data.Common
Imports System.IO

Namespace TORTERIO.BLL.DRARALIO

    Public Enum ReportWindowStyle
        Designer
        MultipleReports
    End Enum

    Public Enum EnumReportAusgabe
        Standardausgabe
        TempFile
    End Enum

    Public Class UpdateReportDataSetEventArgs
        Inherits EventArgs
        Public Property ReportName As String
        Public Property Data As DataTable
        Public Property UpdatedData As DataTable
    End Class

    Public Class FReports
        Inherits Form

        <Flags>
        Public Enum FilterScope
            scopSecurity = 1
            scopJahr = 2
            scopQuartal = 4
            VELDEZASublist = 8
        End Enum

        Private ReadOnly m_Folder As String
        Private ReadOnly m_Connection As DbConnection
        Private ReadOnly lstReports As New ListBox With {.Dock = DockStyle.Left, .Width = 200}
        Private ReadOnly lstParameters As New ListBox With {.Dock = DockStyle.Top, .Height = 60}
        Private ReadOnly grdData As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Private ReadOnly panButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 32}

        Public ReadOnly Property ID As Guid = Guid.NewGuid
        Public Property Filter As FilterScope
        Public ReadOnly Property SQLParameters As New Dictionary(Of String, Object)
        Public Property SelectedObjects As String
        Public Property ObjectList As String()

        Public Event ArrangeReportWindows As EventHandler
        Public Event MinimizeReportWindows As EventHandler
        Public Event RestoreReportWindows As EventHandler
        Public Event UpdateReportDataSetEvent(sender As Object, e As UpdateReportDataSetEventArgs)

        Public Sub New(ReportsPath As String, Category As String, ReportingProperty As String(), Connection As DbConnection,
                       SelectedObjects As String, UserName As String, Style As ReportWindowStyle, Ausgabe As EnumReportAusgabe)
            m_Folder = Path.Combine(ReportsPath, Category)
            m_Connection = Connection
            Me.SelectedObjects = SelectedObjects
            Text = "Berichte " & Category
            Size = New Size(800, 500)
            If Directory.Exists(m_Folder) Then
                lstReports.Items.AddRange(Directory.GetFiles(m_Folder, "*.sql").Select(Function(f) Path.GetFileNameWithoutExtension(f)).OrderBy(Function(n) n).ToArray)
            End If
            AddButton("Ausführen", Sub() RunReport())
            AddButton("Anordnen", Sub() RaiseEvent ArrangeReportWindows(Me, EventArgs.Empty))
            AddButton("Minimieren", Sub() RaiseEvent MinimizeReportWindows(Me, EventArgs.Empty))
            AddButton("Wiederherstellen", Sub() RaiseEvent RestoreReportWindows(Me, EventArgs.Empty))
            Controls.AddRange({grdData, lstParameters, lstReports, panButtons})
        End Sub

        Private Sub AddButton(Caption As String, Action As Action)
            Dim cmd As New Button With {.Text = Caption, .AutoSize = True}
            AddHandler cmd.Click, Sub() Action()
            panButtons.Controls.Add(cmd)
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            lstParameters.Items.AddRange(SQLParameters.Select(Function(p) p.Key & " = " & Convert.ToString(p.Value)).ToArray)
            MyBase.OnLoad(e)
        End Sub

        Public ReadOnly Property ReportNames As String()
            Get
                Return lstReports.Items.Cast(Of String).ToArray
            End Get
        End Property

        Public Property SelectedReport As String
            Get
                Return CStr(lstReports.SelectedItem)
            End Get
            Set(value As String)
                lstReports.SelectedItem = value
            End Set
        End Property

        Public Property SelectReportEnabled As Boolean
            Get
                Return lstReports.Enabled
            End Get
            Set(value As Boolean)
                lstReports.Enabled = value
            End Set
        End Property

        ''' <summary>The rows shown after the last run.</summary>
        Public ReadOnly Property ReportData As DataTable
            Get
                Return TryCast(grdData.DataSource, DataTable)
            End Get
        End Property

        ''' <summary>Runs the selected report's SQL with each parameter name replaced by its value.</summary>
        Public Sub RunReport()
            If SelectedReport Is Nothing Then Exit Sub
            Dim sql As String = File.ReadAllText(Path.Combine(m_Folder, SelectedReport & ".sql"))
            For Each p In SQLParameters.OrderByDescending(Function(x) x.Key.Length)
                sql = sql.Replace(p.Key, Convert.ToString(p.Value))
            Next
            Dim data As New DataTable
            Dim wasOpen As Boolean = m_Connection.State = ConnectionState.Open
            If Not wasOpen Then m_Connection.Open()
            Try
                Using cmd As DbCommand = m_Connection.CreateCommand
                    cmd.CommandText = sql
                    data.Load(cmd.ExecuteReader)
                End Using
            Finally
                If Not wasOpen Then m_Connection.Close()
            End Try
            Dim args As New UpdateReportDataSetEventArgs With {.ReportName = SelectedReport, .Data = data}
            RaiseEvent UpdateReportDataSetEvent(Me, args)
            grdData.DataSource = If(args.UpdatedData, args.Data)
        End Sub
    End Class

End Namespace
