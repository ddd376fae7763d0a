' Stand-in for the TORTERIO host: the process management client. Tasks live in t_pm_task, events
' in t_pm_event (see host.sql); an event's parameter object is stored serialized.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports TORTERIO.XMLStructure

Namespace TORTERIO.PM.Runtime.ClientInterface

    Public Class PMEvent
        Public Property EventId As Integer
    End Class

    Public Class PMClient

        ''' <summary>The task's id, or Nothing when the rkv id has no such task.</summary>
        Public Shared Function TaskExists(ds As TORTERIODataSource, RKVId As String, Range As String, Task As String) As Integer?
            Dim id As Object = ds.RunQuery("select id from t_pm_task where rkv_id=@rkvid and range=@range and task=@task",
                                           ds.GetNewParameter("rkvid", RKVId), ds.GetNewParameter("range", Range), ds.GetNewParameter("task", Task)).
                                           AsEnumerable.Select(Function(r) r("id")).FirstOrDefault
            Return If(id Is Nothing, Nothing, CType(CInt(id), Integer?))
        End Function

        Public Shared Sub SaveTask(ds As TORTERIODataSource, RKVId As String, Range As String, Task As String, UserId As Integer)
            If TaskExists(ds, RKVId, Range, Task) Is Nothing Then
                ds.ExcecuteNonQuery("insert into t_pm_task(rkv_id,range,task,value) values(@rkvid,@range,@task,@task)",
                                    {ds.GetNewParameter("rkvid", RKVId), ds.GetNewParameter("range", Range), ds.GetNewParameter("task", Task)})
            End If
        End Sub

        Public Shared Sub DeleteTask(ds As TORTERIODataSource, RKVId As String, Range As String, Task As String)
            ds.ExcecuteNonQuery("delete from t_pm_task where rkv_id=@rkvid and range=@range and task=@task",
                                {ds.GetNewParameter("rkvid", RKVId), ds.GetNewParameter("range", Range), ds.GetNewParameter("task", Task)})
        End Sub

        Public Shared Function GetTasks(ds As TORTERIODataSource, Range As String, Task As String) As DataTable
            Return ds.RunQuery("select rkv_id from t_pm_task where range=@range and task=@task",
                               ds.GetNewParameter("range", Range), ds.GetNewParameter("task", Task))
        End Function

        Public Shared Sub CreateEvent(ds As TORTERIODataSource, PlugIn As String, Name As String, RKVId As String, Param As Object, UserId As Integer)
            Using ms As New MemoryStream
                Call New BinaryFormatter().Serialize(ms, Param)
                ds.ExcecuteNonQuery("insert into t_pm_event(plugin,name,rkv_id,param,cruid,aborted) values(@plugin,@name,@rkvid,@param,@uid,0)",
                                    {ds.GetNewParameter("plugin", PlugIn), ds.GetNewParameter("name", Name), ds.GetNewParameter("rkvid", RKVId),
                                     ds.GetNewParameter("param", Convert.ToBase64String(ms.ToArray)), ds.GetNewParameter("uid", UserId)})
            End Using
        End Sub

        ''' <summary>The open (not aborted) events, keyed by their id.</summary>
        Public Shared Function GetEvents(ds As TORTERIODataSource, PlugIn As String, Name As String, RKVId As String) As Dictionary(Of String, PMEvent)
            Dim result As New Dictionary(Of String, PMEvent)
            For Each r As DataRow In ds.RunQuery("select id from t_pm_event where plugin=@plugin and name=@name and rkv_id=@rkvid and aborted=0 order by id",
                                                 ds.GetNewParameter("plugin", PlugIn), ds.GetNewParameter("name", Name), ds.GetNewParameter("rkvid", RKVId)).Rows
                result.Add(r("id").ToString, New PMEvent With {.EventId = r("id")})
            Next
            Return result
        End Function

        ''' <summary>The event's parameter object, or Nothing when it is no T.</summary>
        Public Shared Function GetEventParam(Of T)(ds As TORTERIODataSource, EventId As Integer) As T
            Dim stored As Object = ds.RunQuery("select param from t_pm_event where id=@id", ds.GetNewParameter("id", EventId)).
                                   AsEnumerable.Select(Function(r) r("param")).FirstOrDefault
            If TypeOf stored Is String Then
                Dim param As Object = New BinaryFormatter().Deserialize(New MemoryStream(Convert.FromBase64String(stored)))
                If TypeOf param Is T Then Return DirectCast(param, T)
            End If
            Return Nothing
        End Function

        Public Shared Sub AbortEvent(ds As TORTERIODataSource, EventId As Integer)
            ds.ExcecuteNonQuery("update t_pm_event set aborted=1 where id=@id", {ds.GetNewParameter("id", EventId)})
        End Sub
    End Class

End Namespace
