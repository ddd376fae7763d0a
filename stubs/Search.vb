' Stand-in for the TORTERIO host: the search framework that plug-ins register providers in.
Imports System.Data.Common

Namespace TORTERIO
    Public Enum SearchTypeEnum
        TextBox
        ComboBox
    End Enum
End Namespace

Namespace TORTERIO.Search

    Public Interface ISearchParameter
        Enum Operand
            ISH_Like
            ISH_Gleich
            ISH_Groesser_Gleich
            ISH_Kleiner_Gleich
        End Enum
        Enum Dataxs
            dcxs_None
            dcxs_Jahr
        End Enum
        ReadOnly Property Name As String
        ReadOnly Property FieldName As String
        ReadOnly Property DataType As Type
        ReadOnly Property DataAccess As Dataxs
        Property SQLOperand As Operand
        Property Value As Object
    End Interface

    Public Class SearchParameter
        Implements ISearchParameter

        Public ReadOnly Property Name As String Implements ISearchParameter.Name
        Public ReadOnly Property DataType As Type Implements ISearchParameter.DataType
        Public ReadOnly Property DataAccess As ISearchParameter.Dataxs Implements ISearchParameter.DataAccess
        Public ReadOnly Property FieldName As String Implements ISearchParameter.FieldName
        Public Property SQLOperand As ISearchParameter.Operand Implements ISearchParameter.SQLOperand
        Public Property Value As Object Implements ISearchParameter.Value

        ''' <summary>The host's search form shows the caption, hint and search type; they are not
        ''' kept here.</summary>
        Public Sub New(Name As String, Caption As String, DataType As Type, Value As Object, Visible As Boolean)
            Me.Name = Name
            Me.DataType = DataType
            Me.Value = Value
        End Sub

        Public Sub New(Name As String, Caption As String, DataType As Type, DataAccess As ISearchParameter.Dataxs, Hint As String, Visible As Boolean, FieldName As String)
            Me.New(Name, Caption, DataType, Nothing, Visible)
            Me.DataAccess = DataAccess
            Me.FieldName = FieldName
        End Sub

        Public Sub New(Name As String, Caption As String, DataType As Type, Value As Object, SearchType As SearchTypeEnum)
            Me.New(Name, Caption, DataType, Value, True)
        End Sub

        Public Sub New(Name As String, Caption As String, DataType As Type, Value As Object, SearchType As SearchTypeEnum, FieldName As String)
            Me.New(Name, Caption, DataType, Value, SearchType)
            Me.FieldName = FieldName
        End Sub
    End Class

    Public Interface ISearchResultList
        ReadOnly Property Data As DataTable
    End Interface

    ''' <summary>The result rows, with a column for each result column that the provider added.</summary>
    Public Class SearchResult
        Implements ISearchResultList
        Public ReadOnly Property Data As New DataTable Implements ISearchResultList.Data
    End Class

    Public MustInherit Class SearchProviderBase
        Protected m_Id As Guid
        Protected m_Name As String
        Protected m_DisplayName As String
        Protected m_Description As String
        Protected m_PluginName As String
        Protected m_PluginIcon As Image
        Protected m_SortDateColumn As String
        Protected m_ItemIDColumn As String
        Protected m_ItemTitleColumn As String
        Protected m_Parameters As List(Of ISearchParameter)

        Public ReadOnly Property Id As Guid
            Get
                Return m_Id
            End Get
        End Property

        Public ReadOnly Property Parameters As List(Of ISearchParameter)
            Get
                Return m_Parameters
            End Get
        End Property

        Public MustOverride Function Search(Parameter As List(Of ISearchParameter)) As ISearchResultList

        ''' <summary>One condition per parameter with a value, joined with AND, values written into
        ''' the string. The parameters made by CreateParameter come back beside it.</summary>
        Public Function GetSQLWhere(Parameters As List(Of ISearchParameter), WithValues As Boolean, CreateParameter As Func(Of String, Object, DbParameter)) As Tuple(Of String, List(Of DbParameter))
            Dim conditions As New List(Of String)
            Dim dbParameters As New List(Of DbParameter)
            For Each p As ISearchParameter In Parameters
                If p.Value Is Nothing OrElse IsDBNull(p.Value) OrElse p.Value.ToString = String.Empty Then Continue For
                Dim value As Object = p.Value
                If p.DataAccess = ISearchParameter.Dataxs.dcxs_Jahr Then
                    value = Replace(Replace(Replace(value.ToString.ToUpper, "$VORJAHR$", Now.Year - 1), "$NACHJAHR$", Now.Year + 1), "$JAHR$", Now.Year)
                End If
                Dim text As String
                If p.DataType Is GetType(Boolean) Then
                    text = If(CBool(value), "1", "0")
                Else
                    text = "'" & value.ToString.Replace("'", "''") & "'"
                End If
                Dim field As String = If(String.IsNullOrEmpty(p.FieldName), p.Name, p.FieldName)
                Select Case p.SQLOperand
                    Case ISearchParameter.Operand.ISH_Gleich : conditions.Add(field & " = " & text)
                    Case ISearchParameter.Operand.ISH_Groesser_Gleich : conditions.Add(field & " >= " & text)
                    Case ISearchParameter.Operand.ISH_Kleiner_Gleich : conditions.Add(field & " <= " & text)
                    Case Else
                        If p.DataType Is GetType(String) Then
                            conditions.Add(field & " like '%" & value.ToString.Replace("'", "''") & "%'")
                        Else
                            conditions.Add(field & " = " & text)
                        End If
                End Select
                dbParameters.Add(CreateParameter(p.Name, value))
            Next
            Return Tuple.Create(String.Join(" and ", conditions), dbParameters)
        End Function

        Protected Sub AddResultColumn(result As SearchResult, Name As String, Caption As String, DataType As Type, Visible As Boolean)
            Dim col As DataColumn = result.Data.Columns.Add(Name, DataType)
            col.Caption = Caption
            col.ExtendedProperties("Visible") = Visible
        End Sub

        ''' <summary>Copies the rows into the result, for the result's columns.</summary>
        Protected Sub DataToResult(dt As DataTable, result As SearchResult)
            For Each row As DataRow In dt.Rows
                Dim target As DataRow = result.Data.NewRow
                For Each col As DataColumn In result.Data.Columns
                    If dt.Columns.Contains(col.ColumnName) Then target(col) = row(col.ColumnName)
                Next
                result.Data.Rows.Add(target)
            Next
        End Sub
    End Class

End Namespace
