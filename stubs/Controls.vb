' Stand-in for the TORTERIO host: its common controls, theme, help provider, session values and
' error log. Plain WinForms parts with the members GarlaRen uses.
Namespace TORTERIO

    Public Class TORTERIO_DataGridView
        Inherits DataGridView

        ''' <summary>Mono puts a cell assigned to row.Cells(name) in front of the old cell instead
        ''' of replacing it; the old cell is taken out here, as on Windows.</summary>
        Protected Overrides Sub OnDataBindingComplete(e As DataGridViewBindingCompleteEventArgs)
            For Each row As DataGridViewRow In Rows
                RemoveHandler row.Cells.CollectionChanged, AddressOf CellsChanged
                AddHandler row.Cells.CollectionChanged, AddressOf CellsChanged
            Next
            MyBase.OnDataBindingComplete(e)
        End Sub

        ''' <summary>Mono's check box cell shows and toggles Boolean values only; a number column
        ''' (0 or not) shows as on Windows through this cell.</summary>
        Protected Overrides Sub OnColumnAdded(e As DataGridViewColumnEventArgs)
            If TypeOf e.Column Is DataGridViewCheckBoxColumn Then e.Column.CellTemplate = New NumberCheckBoxCell
            MyBase.OnColumnAdded(e)
        End Sub

        Private Class NumberCheckBoxCell
            Inherits DataGridViewCheckBoxCell

            Protected Overrides Function GetValue(rowIndex As Integer) As Object
                Dim value As Object = MyBase.GetValue(rowIndex)
                Return If(TypeOf value Is Integer, CInt(value) <> 0, value)
            End Function
        End Class

        Private m_BoundList As ComponentModel.IBindingList

        ''' <summary>Windows binds the grid's columns anew when the bound list gains or loses a
        ''' column; Mono only refills the rows, and a grid column added before its DataColumn stays
        ''' empty. The grid is bound anew here, as on Windows.</summary>
        Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
            If m_BoundList IsNot Nothing Then RemoveHandler m_BoundList.ListChanged, AddressOf BoundListChanged
            m_BoundList = TryCast(ListBindingHelper.GetList(DataSource), ComponentModel.IBindingList)
            If m_BoundList IsNot Nothing Then AddHandler m_BoundList.ListChanged, AddressOf BoundListChanged
            MyBase.OnDataSourceChanged(e)
        End Sub

        Private Sub BoundListChanged(sender As Object, e As ComponentModel.ListChangedEventArgs)
            If e.ListChangedType = ComponentModel.ListChangedType.PropertyDescriptorAdded OrElse e.ListChangedType = ComponentModel.ListChangedType.PropertyDescriptorDeleted Then
                Dim source As Object = DataSource
                DataSource = Nothing
                DataSource = source
            End If
        End Sub

        Protected Overrides Function CreateRowsInstance() As DataGridViewRowCollection
            Return New BoundRowCollection(Me)
        End Function

        ''' <summary>On Windows, removing a row of a bound grid removes its item from the bound list
        ''' and the grid follows; Mono removes only the grid row, and the rows below it then show
        ''' the wrong items.</summary>
        Private Class BoundRowCollection
            Inherits DataGridViewRowCollection

            Public Sub New(Grid As DataGridView)
                MyBase.New(Grid)
            End Sub

            Public Overrides Sub RemoveAt(index As Integer)
                If DataGridView.DataSource Is Nothing Then
                    MyBase.RemoveAt(index)
                Else
                    DirectCast(ListBindingHelper.GetList(DataGridView.DataSource), IList).RemoveAt(index)
                End If
            End Sub
        End Class

        Private Sub CellsChanged(sender As Object, e As ComponentModel.CollectionChangeEventArgs)
            Dim cells As DataGridViewCellCollection = DirectCast(sender, DataGridViewCellCollection)
            If e.Action = ComponentModel.CollectionChangeAction.Add AndAlso cells.Count > Columns.Count Then
                cells.RemoveAt(DirectCast(e.Element, DataGridViewCell).ColumnIndex + 1)
            End If
        End Sub
    End Class

    ''' <summary>A date column; the host's calendar editor is a plain text editor here.</summary>
    Public Class CalendarColumn
        Inherits DataGridViewTextBoxColumn
        Public Property EditOnEnter As Boolean

        Public Sub New()
            DefaultCellStyle.Format = "d"
        End Sub
    End Class

    Public Class TORTERIO_LinkColumn
        Inherits DataGridViewLinkColumn
    End Class

    Public Class SessionValueChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Key As String
        Public ReadOnly Property NewValue As Object

        Public Sub New(Key As String, NewValue As Object)
            Me.Key = Key
            Me.NewValue = NewValue
        End Sub
    End Class

    ''' <summary>Values that plug-ins share; setting one tells every listener.</summary>
    Public Class SessionService
        Public Shared Event SessionValueChanged(sender As Object, e As SessionValueChangedEventArgs)

        Public Shared Sub SetValue(Key As String, Value As Object)
            RaiseEvent SessionValueChanged(Nothing, New SessionValueChangedEventArgs(Key, Value))
        End Sub
    End Class

    Public Class LogHandler
        Public Shared Sub ShowError(Source As Type, Message As String, ex As Exception)
            Console.Error.WriteLine(Source.Name & ": " & Message & Environment.NewLine & ex.ToString)
        End Sub
    End Class

End Namespace

Namespace TORTERIO.TORTERIO_Theming
    Public Class Theme
        Public Property TextColor As Color = Color.Black
        Public Property AccentColor As Color = Color.SteelBlue
        Public Property InfoColor As Color = Color.LightYellow
    End Class

    Public Class Theming
        Public Shared Property CurrentTheme As New Theme
    End Class
End Namespace

Namespace TORTERIO.RKVView.CommonUIControls.Tools
    Public Class DataGridViewServiceProvider
        ''' <summary>The host adds its grid services (export, column chooser); nothing here.</summary>
        Public Shared Sub Register(Grid As DataGridView)
        End Sub

        Public Shared Sub Fill(Grid As DataGridView, Source As Object)
            Grid.DataSource = Source
        End Sub
    End Class
End Namespace

Namespace TORTERIO.BLL

    Public Class TORTERIOHelpProvider
        Inherits HelpProvider

        Public Sub InitializeHelpNamespaceFromType(PlugInType As Type)
            HelpNamespace = IO.Path.Combine(PlugInLib.PlugInManager.AppDataPath, "Help", PlugInType.Name & ".chm")
        End Sub
    End Class

    ''' <summary>The plug-in's title bar with its report and help buttons.</summary>
    Public Class ucHeader
        Inherits UserControl
        Private ReadOnly lblTitle As New Label With {.Dock = DockStyle.Fill, .Font = New Font("Arial", 14, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly cmdReports As New Button With {.Text = "Berichte", .Dock = DockStyle.Right, .Width = 90}
        Private ReadOnly cmdHelp As New Button With {.Text = "Hilfe", .Dock = DockStyle.Right, .Width = 70}
        Private m_ShowReports As Boolean = True
        Private m_ShowHelp As Boolean = True

        Public Event ReportClicked As EventHandler
        Public Event HelpClicked As EventHandler

        Public Sub New()
            Controls.AddRange({lblTitle, cmdReports, cmdHelp})
            AddHandler cmdReports.Click, Sub(s, e) RaiseEvent ReportClicked(Me, EventArgs.Empty)
            AddHandler cmdHelp.Click, Sub(s, e) RaiseEvent HelpClicked(Me, EventArgs.Empty)
        End Sub

        Public Property Title As String
            Get
                Return lblTitle.Text
            End Get
            Set(value As String)
                lblTitle.Text = value
            End Set
        End Property

        Public Property ShowReports As Boolean
            Get
                Return m_ShowReports
            End Get
            Set(value As Boolean)
                m_ShowReports = value
                cmdReports.Visible = value
            End Set
        End Property

        Public Property ShowHelp As Boolean
            Get
                Return m_ShowHelp
            End Get
            Set(value As Boolean)
                m_ShowHelp = value
                cmdHelp.Visible = value
            End Set
        End Property
    End Class

End Namespace
