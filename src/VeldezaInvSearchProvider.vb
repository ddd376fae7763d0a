' Searches inventory records by querying the data source, then filters and extends the rows in
' memory before handing them to the search framework. The constructor fixes the result's key
' columns and declares the user-facing parameters. Search turns those parameters into a SQL where
' clause and loads the rows. It then drops rows the user may not read, flags rows that have a PM
' task, and synthesizes one row per missing quarter. Finally it reapplies the where clause and
' sorts. AddResultColumns declares the columns that DataToResult then mirrors from the table, and
' a single shared Instance is created and registered by the service plug-in.
Imports TORTERIO.XMLStructure
Imports TORTERIO.PM.Runtime.ClientInterface
Imports TORTERIO.Search

Public Class VeldezaInvSearchProvider
    Inherits SearchProviderBase

    ''' <summary>
    ''' Both constants come from ImmoRepMain and select the PM task list in Search. PMTaskTask also
    ''' names the flag column in the loaded table and the Aufforderung search parameter.
    ''' </summary>
    Const PMTaskRange As String = ImmoRepMain.PMTaskRange ' Aufgabenbereich von PM
    Const PMTaskTask As String = ImmoRepMain.PMTaskTask ' Aufgabe von PM

    'Memberfelder
    Private Shared m_Instance As VeldezaInvSearchProvider


    ''' <summary>
    ''' Shared slot read and set by ImmoRepMain_Service; it stays Nothing until that service
    ''' registers a provider.
    ''' </summary>
    Public Shared Property Instance() As VeldezaInvSearchProvider
        Get
            Return m_Instance
        End Get
        Set(ByVal Value As VeldezaInvSearchProvider)
            m_Instance = Value
        End Set
    End Property
    ''' <summary>
    ''' Data source used for creating parameters, for the search query and for the PM task lookup.
    ''' </summary>
    Private m_ds As TORTERIODataSource

    Public Sub New(ByVal ds As TORTERIODataSource)
        m_Id = System.Guid.NewGuid
        m_ds = ds
        m_Name = "VeldezaInvSearchProvider"
        m_DisplayName = "Suchen in der VELDEZA Inventarisierung"
        m_Description = Me.m_DisplayName
        m_PluginName = ImmoRepMain.ProvidedName
        m_PluginIcon = My.Resources.PlugInIcon
        ' These three column names must exist in the table that Search builds. SortDate and ItemID
        ' are filled there, while Standort comes from the query.
        m_SortDateColumn = "SortDate"
        m_ItemIDColumn = "ItemID"
        m_ItemTitleColumn = "Standort"
        AddParameters()
    End Sub
    ''' <summary>
    ''' The where clause built from these parameters is reused in Search as a DataView row filter on
    ''' the in-memory table, so any column it references must also exist in that table.
    ''' </summary>
    Private Sub AddParameters()
        m_Parameters = New List(Of ISearchParameter)

        Dim QuartalParameter As New SearchParameter("Quartal", "Quartal", GetType(String), "", True)
        QuartalParameter.SQLOperand = ISearchParameter.Operand.ISH_Gleich
        m_Parameters.Add(QuartalParameter)

        Dim VonJahrParameter As New SearchParameter("vonJahr", "von Jahr", GetType(String), ISearchParameter.Dataxs.dcxs_Jahr, "Geben Sie ein Jahr oder $JAHR$ für das aktuelle Jahr, $VORJAHR$ für das vorherige Jahr, $NACHJAHR$ für das nächste Jahr ein", False, "jahr")
        Dim BisJahrParameter As New SearchParameter("bisJahr", "bis Jahr", GetType(String), ISearchParameter.Dataxs.dcxs_Jahr, "Geben Sie ein Jahr oder $JAHR$ für das aktuelle Jahr, $VORJAHR$ für das vorherige Jahr, $NACHJAHR$ für das nächste Jahr ein", False, "jahr")

        ' vonJahr and bisJahr bound the year range inclusively, using greater-or-equal and
        ' less-or-equal comparisons.
        VonJahrParameter.SQLOperand = ISearchParameter.Operand.ISH_Groesser_Gleich
        BisJahrParameter.SQLOperand = ISearchParameter.Operand.ISH_Kleiner_Gleich
        m_Parameters.Add(VonJahrParameter)
        m_Parameters.Add(BisJahrParameter)

        Dim ObjekttypParameter As New SearchParameter("Objekttyp", "Objekttype", GetType(String), "", True)
        m_Parameters.Add(ObjekttypParameter)

        Dim WirtschaftskoerperParameter As New SearchParameter("Wirtschaftskoerper", "Wirtschaftskörper", GetType(String), "", True)
        m_Parameters.Add(WirtschaftskoerperParameter)

        Dim BezParameter As New SearchParameter("BEZ", "Objektbezeichnung", GetType(String), "", True)
        m_Parameters.Add(BezParameter)

        ' Both flags are Boolean combo boxes with no default and are compared for equality. The
        ' Aufforderung parameter uses the PM task name as its column.
        Dim RequiredParameter As New SearchParameter(PMTaskTask, "Aufforderung", GetType(Boolean), Nothing, TORTERIO.SearchTypeEnum.ComboBox)
        ' The extra expression isnull(ABSCHLUSS,0) maps a null ABSCHLUSS to 0, so such rows can
        ' match the value 0.
        Dim AbschlussParameter As New SearchParameter("ABSCHLUSS", "Abschluss", GetType(Boolean), Nothing, TORTERIO.SearchTypeEnum.ComboBox, "isnull(ABSCHLUSS,0)")

        RequiredParameter.SQLOperand = ISearchParameter.Operand.ISH_Gleich
        AbschlussParameter.SQLOperand = ISearchParameter.Operand.ISH_Gleich

        m_Parameters.Add(RequiredParameter)
        m_Parameters.Add(AbschlussParameter)
    End Sub

    ''' <summary>
    ''' Returns an empty result when the inherited read policy forbids reading, and Nothing after
    ''' showing an error if any step throws. Otherwise it returns the filtered, gap-filled and
    ''' sorted rows.
    ''' </summary>
    Overrides Function Search(ByVal Parameter As List(Of ISearchParameter)) As ISearchResultList
        Try
            Dim result As New SearchResult
            Dim whereString As String = ""
            Dim allowedtoread As DRARALIOSecurityPolicy
            ' Version mit PlugIn Security
            allowedtoread = DRARALIOSecurityProvider.GetInheritedSecPolicy(ImmoRepMain.ProvidedName)
            Dim pmAufgabe As Integer = -1

            If allowedtoread.AllowRead = True Then
                ' GetSQLWhere receives a factory so each parameter value becomes a data-source
                ' parameter; only Item1, the where text, is used here.
                Dim createParameter = Function(name As String, value As Object) m_ds.GetNewParameter(name, value)
                whereString = Me.GetSQLWhere(Parameter, True, createParameter).Item1
                Dim dt As DataTable = Dblayer.GetSearchProviderData(m_ds, whereString)
                If dt IsNot Nothing Then
                    Dim removers As New ArrayList
                    ' The query does not deliver ItemID; the column is added here and filled once
                    ' all rows are final.
                    dt.Columns.Add(m_ItemIDColumn)
                    'Sicherheitsüberprüfung GroupLevel größer 100
                    If allowedtoread.GroupLevel > 100 Then
                        If allowedtoread.AllowRead Then
                            For Each row As DataRow In dt.Rows
                                Try
                                    ' For group levels above 100 the policy is checked again for
                                    ' each row, depending on that row's LIEGID. Rows whose check
                                    ' throws are kept.
                                    Dim relAuthobject As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ImmoRepMain.ProvidedName, row("LIEGID"))
                                    If relAuthobject.AllowRead = False Then
                                        removers.Add(row)
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                        End If
                    End If
                    ' Rows are collected first and removed afterwards because a DataRowCollection
                    ' cannot be changed while it is being enumerated.
                    For Each row As DataRow In removers
                        dt.Rows.Remove(row)
                    Next
                    ' AcceptChanges commits the removals, leaving every remaining row Unchanged.
                    dt.AcceptChanges()

                    'zusätzliche Filterung aufgrund PM/Inventarisierung
                    ' Inventarisierung nur in PM
                    removers = New ArrayList
                    ' The task table is fetched once per search. A row is flagged by setting its
                    ' PMTaskTask column to True when any task has the same RKV_ID.
                    Dim pmTable As DataTable = TORTERIO.PM.Runtime.ClientInterface.PMClient.GetTasks(m_ds, PMTaskRange, PMTaskTask)
                    For Each liegRow As DataRow In dt.Rows
                        ' Rows without a LIEGID are dropped regardless of any task.
                        If IsDBNull(liegRow("LIEGID")) Then
                            removers.Add(liegRow)
                        Else
                            If pmTable IsNot Nothing AndAlso pmTable.Rows.Count > 0 Then
                                If pmTable.Select("RKV_ID='" & liegRow("rkv_id") & "'").ToList.Count > 0 Then
                                    liegRow(PMTaskTask) = True
                                End If
                            End If
                            If pmAufgabe <> -1 Then
                                If liegRow(PMTaskTask) <> pmAufgabe Then
                                    removers.Add(liegRow)
                                End If
                            End If
                        End If
                    Next
                    For Each row As DataRow In removers
                        dt.Rows.Remove(row)
                    Next
                    dt.AcceptChanges()

                    removers = New ArrayList
                    ' Zusätzliche Records für Leermeldung anlegen bzw. soweit da schon löschen
                    Dim toadd As New List(Of DataRow)

                    ' Einteilen in zu löschende und zu behaltende Records
                    ' Unterscheiden nach Sonderfall: mittels PM ausgelöste Inventarisierung
                    Dim rowsByRKVID As New Dictionary(Of String, Dictionary(Of Integer, List(Of Integer)))

                    For Each row As DataRow In dt.Rows
                        ' prüfen, ob inventarisiert werden muss/muss. Noch erledigt oder nicht
                        If row(PMTaskTask) = 1 Then
                            If row("invVorhanden") = 0 Then
                                '2014-08-29 Bugfix 14004 für Nichtzuordnung nach Jahreswechsel
                                row("JAHR") = Now.Year
                                ' Integer division maps a month to its quarter: May gives (5 + 2)
                                ' \ 3 = 2, and December gives (12 + 2) \ 3 = 4.
                                row("QUARTAL") = (Now.Month + 2) \ 3
                                row("SortDate") = Now ' aktuellen Record als Unterscheidungskriterium aufbewahren
                                row("Abschluss") = 0
                            Else
                                ' rowsByRKVID maps each rkv_id to its years and each year to the
                                ' quarters already present. For example, rows 2022/3 and 2023/1
                                ' give {2022: [3], 2023: [1]}.
                                Dim jahr As Integer = row("JAHR")
                                Dim quartal As Integer = row("QUARTAL")

                                If Not rowsByRKVID.ContainsKey(row("rkv_id")) Then
                                    rowsByRKVID.Add(row("rkv_id"), New Dictionary(Of Integer, List(Of Integer)))
                                End If

                                If Not rowsByRKVID(row("rkv_id")).ContainsKey(jahr) Then
                                    rowsByRKVID(row("rkv_id")).Add(jahr, New List(Of Integer))
                                End If

                                rowsByRKVID(row("rkv_id"))(jahr).Add(quartal)
                            End If
                        ElseIf row(PMTaskTask) <> 1 Then
                            If row("invVorhanden") = 0 Then
                                removers.Add(row)
                            End If
                        End If
                    Next
                    For Each row As DataRow In removers
                        dt.Rows.Remove(row)
                    Next

                    ' durchgehen und die noch fehlenden quartale und jahre hinzufügen
                    For Each rkvQuarters As KeyValuePair(Of String, Dictionary(Of Integer, List(Of Integer))) In rowsByRKVID
                        ' Filling starts at the earliest recorded period, meaning the lowest year
                        ' and the lowest quarter within that year.
                        Dim j As Integer = rkvQuarters.Value.Keys.Min
                        Dim Q As Integer = rkvQuarters.Value(j).Min
                        ' The first table row with this rkv_id serves as the template whose values
                        ' every synthesized row copies.
                        Dim refrow = dt.Select("rkv_id='" & rkvQuarters.Key & "'")(0)
                        ' Start years of 0 or below produce no rows.
                        If j > 0 Then
                            ' Every quarter from the start through Q4 of the current year is
                            ' filled. With {2022: [3]} in 2023, this adds 2022/4 and 2023/1
                            ' through 2023/4, including quarters still ahead.
                            For i As Integer = j To Now.Year
                                If Not rkvQuarters.Value.ContainsKey(i) Then
                                    rkvQuarters.Value.Add(i, New List(Of Integer))
                                End If

                                For qi As Integer = Q To 4
                                    If Not rkvQuarters.Value(i).Contains(qi) Then

                                        Dim r = dt.NewRow
                                        r.ItemArray = refrow.ItemArray
                                        ' A quarter's SortDate is its first day: quarter qi starts
                                        ' in month 3 * qi - 2, so quarter 3 gives July 1.
                                        r("SortDate") = New Date(i, 3 * qi - 2, 1)
                                        r("JAHR") = i
                                        r("QUARTAL") = qi
                                        r("ABSCHLUSS") = 0
                                        toadd.Add(r)
                                        ' Recording the added quarter keeps the map in step with
                                        ' the rows about to be inserted.
                                        rkvQuarters.Value(i).Add(qi)
                                    End If
                                Next
                                ' Only the first year starts at the earliest quarter; every later
                                ' year starts at quarter 1.
                                Q = 1
                            Next
                        End If
                    Next

                    ' Einfügen der zusätzlichen Records
                    For Each row As DataRow In toadd
                        ' New rows enter the table only here, after every template row has been
                        ' read.
                        dt.Rows.Add(row)
                    Next

                    For Each row As DataRow In dt.Rows
                        ' The item id joins rkv_id, year and quarter with hyphens, so 17, 2023 and
                        ' 2 give 17-2023-2, giving each period of a record its own id.
                        row(m_ItemIDColumn) = row("rkv_id") & "-" & row("JAHR") & "-" & row("QUARTAL")
                    Next

                    '2014-10-13 BugFix:13657
                    Dim dvw As New DataView(dt, whereString, "Wirtschaftskoerper, Jahr,QUARTAL", DataViewRowState.CurrentRows)
                    ' The DataView reapplies the where clause to the synthesized and period-reset
                    ' rows as well, and sorts by Wirtschaftskoerper, year and quarter. ToTable
                    ' then copies that order into a new table.
                    dt = dvw.ToTable()

                    'Result befüllen
                    'Neue Spalten der Result anlegen
                    AddResultColumns(result)
                    'Datastable nach Result spiegeln
                    DataToResult(dt, result)
                End If

            End If

            ' When reading is denied, this returns the still empty result rather than Nothing.
            Return result
        Catch ex As Exception
            ' Any error ends the search with a message box and a Nothing result.
            MsgBox("Fehler beim Suchen nach Schlüssel." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The column keys match those of the table built in Search. The last argument is False only
    ''' for the three columns listed under the internal fields comment.
    ''' </summary>
    Overloads Sub AddResultColumns(ByRef result As SearchResult)
        If result IsNot Nothing Then
            AddResultColumn(result, "rkv_id", "RKV-ID", GetType(String), True)
            AddResultColumn(result, "LIEGID", "LIEG-ID", GetType(String), True)
            AddResultColumn(result, "BetriebsInfo", "Betriebsinformation", GetType(String), True)
            AddResultColumn(result, "SonstigeInfo", "Sonstigeinformation", GetType(String), True)
            AddResultColumn(result, "PersName", "Person", GetType(String), True)
            AddResultColumn(result, "ABSCHLUSS", "Abschluss", GetType(String), True)
            AddResultColumn(result, "JAHR", "Jahr", GetType(String), True)
            AddResultColumn(result, "QUARTAL", "Quartal", GetType(Integer), True)
            AddResultColumn(result, "LEERMELDUNG", "Leermeldung", GetType(String), True)
            AddResultColumn(result, "Name", "Name", GetType(String), True)
            AddResultColumn(result, "Schaden", "Schaden", GetType(String), True)
            AddResultColumn(result, "Wirtschaftskoerper", "Wirtschaftskörper", GetType(String), True)
            AddResultColumn(result, "BEZ", "Objektbezeichnung", GetType(String), True)
            AddResultColumn(result, "Standort", "Standort", GetType(String), True)
            AddResultColumn(result, PMTaskTask, "Aufforderung", GetType(Boolean), True)


            'internal fields
            AddResultColumn(result, "Objekttyp", "Objekttyp", GetType(String), False)
            AddResultColumn(result, "SortDate", "SortDate", GetType(Date), False)
            AddResultColumn(result, m_ItemIDColumn, m_ItemIDColumn, GetType(String), False)
        End If
    End Sub

End Class
