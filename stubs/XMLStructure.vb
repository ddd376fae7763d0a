' Stand-in for the TORTERIO host: projects, their data sources (on PostgreSQL through Npgsql, see
' README) and the open document.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Npgsql

Namespace TORTERIO.XMLStructure

    Public Class ActiveProjectChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class XMLProject
        Private Shared m_ActiveProject As XMLProject
        Private ReadOnly m_DataSources As New Dictionary(Of String, TORTERIODataSource)(StringComparer.OrdinalIgnoreCase)

        Public Shared Event ActiveProjectChanged(sender As Object, e As ActiveProjectChangedEventArgs)

        Public Property DefaultDataSource As TORTERIODataSource

        Public Shared Property ActiveProject As XMLProject
            Get
                Return m_ActiveProject
            End Get
            Set(value As XMLProject)
                m_ActiveProject = value
                RaiseEvent ActiveProjectChanged(Nothing, New ActiveProjectChangedEventArgs)
            End Set
        End Property

        ''' <summary>Adds a data source; the first one added is the default.</summary>
        Public Sub AddDataSource(Name As String, ds As TORTERIODataSource)
            m_DataSources(Name) = ds
            If DefaultDataSource Is Nothing Then DefaultDataSource = ds
        End Sub

        Public Function GetDataSource(Name As String) As TORTERIODataSource
            Dim ds As TORTERIODataSource = Nothing
            m_DataSources.TryGetValue(Name, ds)
            Return ds
        End Function
    End Class

    Namespace XMLDocument
        Public Class XMLDoc
            Public Shared Property CurrentXMLDoc As XMLDoc
            Public Property GraphDoc As TORTERIO2DEngine.TORTERIODocuments.ISHGDocument
        End Class
    End Namespace

    Public Class TORTERIOTypeDescriptor
    End Class

    ''' <summary>A data source on PostgreSQL. SQL Server's T-SQL syntax is rewritten where it is only
    ''' syntax; smallint (SQL Server's bit) result columns are returned as Boolean.</summary>
    Public Class TORTERIODataSource
        Private ReadOnly m_Connection As NpgsqlConnection

        Public Sub New(ConnectionString As String)
            m_Connection = New NpgsqlConnection(ConnectionString)
        End Sub

        Public ReadOnly Property Connection As DbConnection
            Get
                Return m_Connection
            End Get
        End Property

        Public Sub OpenConnection()
            If m_Connection.State <> ConnectionState.Open Then m_Connection.Open()
        End Sub

        Public Sub CloseConnection()
            m_Connection.Close()
        End Sub

        Private Shared Function TranslateSQL(SQL As String) As String
            SQL = Regex.Replace(SQL, "\[(\w+)\]", """$1""")
            Return Regex.Replace(SQL, "convert\s*\(\s*nvarchar\s*,\s*([^()]+?)\s*\)", "cast($1 as varchar)", RegexOptions.IgnoreCase)
        End Function

        Private Function Execute(Of T)(SQL As String, Parameters As DbParameter(), Run As Func(Of DbCommand, T)) As T
            Dim wasOpen As Boolean = m_Connection.State = ConnectionState.Open
            OpenConnection()
            Try
                Using cmd As DbCommand = m_Connection.CreateCommand
                    cmd.CommandText = TranslateSQL(SQL)
                    If Parameters IsNot Nothing Then cmd.Parameters.AddRange(Parameters)
                    Return Run(cmd)
                End Using
            Finally
                If Not wasOpen Then CloseConnection()
            End Try
        End Function

        ''' <summary>Runs a query (or a statement) and returns its rows.</summary>
        Public Function RunQuery(SQL As String, ParamArray Parameters As DbParameter()) As DataTable
            Return Execute(SQL, Parameters, Function(cmd) ReadTable(cmd.ExecuteReader))
        End Function

        Private Shared Function ReadTable(reader As DbDataReader) As DataTable
            Using reader
                Dim dt As New DataTable
                For i As Integer = 0 To reader.FieldCount - 1
                    Dim colType As Type = reader.GetFieldType(i)
                    dt.Columns.Add(reader.GetName(i), If(colType Is GetType(Short), GetType(Boolean), colType))
                Next
                While reader.Read
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    For i As Integer = 0 To values.Length - 1
                        If TypeOf values(i) Is Short Then values(i) = CShort(values(i)) <> 0
                    Next
                    dt.Rows.Add(values)
                End While
                dt.AcceptChanges()
                Return dt
            End Using
        End Function

        ''' <summary>The first column of the first row, DBNull for NULL, Nothing without rows.</summary>
        Public Function GetValue(SQL As String) As Object
            Return Execute(SQL, Nothing, Function(cmd) cmd.ExecuteScalar)
        End Function

        Public Function ExcecuteNonQuery(SQL As String) As Integer
            Return ExcecuteNonQuery(SQL, Nothing)
        End Function

        Public Function ExcecuteNonQuery(SQL As String, Parameters As DbParameter()) As Integer
            Return Execute(SQL, Parameters, Function(cmd) cmd.ExecuteNonQuery)
        End Function

        Public Function GetNewParameter(Name As String, Value As Object) As DbParameter
            Return New NpgsqlParameter(Name, Value)
        End Function
    End Class

    Public Class DRARALIOUser
        Public Property ID As Integer
        Public Property Name As String
    End Class

    Public Class DRARALIOSecurityPolicy
        Public Property AllowRead As Boolean = True
        Public Property AllowWrite As Boolean = True
        Public Property GroupLevel As Integer = 100
    End Class

    ''' <summary>Stand-in for the host's sign-in and rights service: one user, rights from a table
    ''' that a test may fill (keyed by name, or by name and rkv id); full rights otherwise.</summary>
    Public Class DRARALIOSecurityProvider
        Public Shared Property CurrentUser As New DRARALIOUser With {.ID = 1, .Name = Environment.UserName}
        Public Shared ReadOnly Property Policies As New Dictionary(Of String, DRARALIOSecurityPolicy)(StringComparer.OrdinalIgnoreCase)

        Public Shared Function GetInheritedSecPolicy(Name As String) As DRARALIOSecurityPolicy
            Dim policy As DRARALIOSecurityPolicy = Nothing
            Return If(Policies.TryGetValue(Name, policy), policy, New DRARALIOSecurityPolicy)
        End Function

        Public Shared Function GetInheritedSecPolicyProjectDependend(Name As String, RKVId As String) As DRARALIOSecurityPolicy
            Dim policy As DRARALIOSecurityPolicy = Nothing
            Return If(Policies.TryGetValue(Name & "/" & RKVId, policy), policy, GetInheritedSecPolicy(Name))
        End Function
    End Class

End Namespace
