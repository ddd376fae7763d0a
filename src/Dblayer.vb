Imports TORTERIO.XMLStructure

''' <summary>
''' Database access of the inventory search.
''' </summary>
Public Class Dblayer

    ''' <summary>
    ''' One row per inventory record of every property and object, and one row with invVorhanden = 0
    ''' for a property or object without records. Required is 1 where the rkv id has the required
    ''' task. The where string names the output columns, so the query is wrapped.
    ''' </summary>
    Public Shared Function GetSearchProviderData(ByVal ds As TORTERIODataSource, ByVal WhereString As String) As DataTable
        Dim sQuery As String = "select * from (" & vbCrLf
        sQuery &= "select uni.rkv_id, liegx.liegid, inv.betriebsinfo, inv.sonstigeinfo, inv.persname, cast(inv.abschluss as int) as abschluss," & vbCrLf
        ' Without a record, the current year and quarter, so that a year or quarter condition keeps
        ' the row for the provider to place.
        sQuery &= "isnull(inv.jahr,@jahr) as jahr, isnull(inv.quartal,@quartal) as quartal, cast(inv.leermeldung as int) as leermeldung, inv.schaden, inv.crdat as sortdate," & vbCrLf
        sQuery &= "convert(nvarchar,inv.jahr) + '-' + convert(nvarchar,inv.quartal) + '.Quartal-' + convert(nvarchar,inv.nameid) as name," & vbCrLf
        sQuery &= "liegx.wirtschaftskoerper, obj.bez, liegx.objekttyp," & vbCrLf
        sQuery &= "isnull(lieg.wirtschaftskoerper,'') + isnull(obj.bez,'') + ', ' + ltrim(rtrim(isnull(lieg.strasse,'') + isnull(obj.strasse,'') + ' ' +" & vbCrLf
        sQuery &= "isnull(lieg.hausnr,'') + isnull(obj.hausnr,'') + case when len(lieg.ort)>0 then ', ' + isnull(lieg.plz,'') + ' ' + isnull(lieg.ort,'') else '' end)) as standort," & vbCrLf
        sQuery &= "case when task.id is null then 0 else 1 end as required, case when inv.id is null then 0 else 1 end as invvorhanden" & vbCrLf
        sQuery &= "from (select liegid as rkv_id from t_liegenschaft union select liegid + '-' + objid as rkv_id from t_objekt) as uni" & vbCrLf
        sQuery &= "left join t_liegenschaft as lieg on uni.rkv_id=lieg.liegid" & vbCrLf
        sQuery &= "left join t_liegenschaft as liegx on left(uni.rkv_id,6)=liegx.liegid" & vbCrLf
        sQuery &= "left join t_objekt as obj on uni.rkv_id=(obj.liegid + '-' + obj.objid)" & vbCrLf
        sQuery &= "left join t_pm_task as task on uni.rkv_id=task.rkv_id and task.range=@range and task.task=@task" & vbCrLf
        ' Properties are stored in the inventory table under liegid + "-000".
        sQuery &= "left join t_liegenschaft_inventarisierung as inv on inv.liegid=(case when len(uni.rkv_id)=6 then uni.rkv_id + '-000' else uni.rkv_id end)" & vbCrLf
        sQuery &= ") as searchdata"
        If WhereString <> String.Empty Then sQuery &= vbCrLf & "where " & WhereString
        Return ds.RunQuery(sQuery, ds.GetNewParameter("range", ImmoRepMain.PMTaskRange), ds.GetNewParameter("task", ImmoRepMain.PMTaskTask),
                           ds.GetNewParameter("jahr", Now.Year), ds.GetNewParameter("quartal", (Now.Month + 2) \ 3))
    End Function

End Class
