' Reads rows of the SpecialsCompany table through a SqlConnection supplied by the caller and
' returns them as a typed table, a typed dataset or a single typed row. Every method builds a
' SELECT of SpecialID and CompanyID. It narrows the SELECT with a WHERE clause built either from
' the two key arguments or from SqlParameter objects whose names double as column names, and may
' sort it by the term OrderByTerm returns for strOrderBy. A SqlDataAdapter then fills a new typed
' object, or a temporary typed table whose first row is kept. Any failure other than
' ThreadAbortException is rethrown as an ApplicationException that carries a method label and the
' original exception. Only the GetDataRow methods take a transaction.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecialsCompany

#Region " Table Loaders "

    '****************************************************************
    ' GetDataTable
    '****************************************************************
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal intSpecialID As Int32, _
        ByVal intCompanyID As Int32 _
    ) As clsRalbetoDtSpecialsCompany
        ' Fill opens scConnection if it is closed and closes it again afterwards, and it leaves an
        ' already open connection open. Callers may therefore pass the connection in either state.
        Try
            ' Both key values are sent as parameters. A pair such as SpecialID 3 and CompanyID 7
            ' gives a table that holds the matching rows, or an empty table when none match, never
            ' Nothing.
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            Using scmCommand As New SqlCommand(strSql, scConnection)
                ' The unit is seconds, half the SqlCommand default of 30. A slower query ends in a
                ' SqlException, which the general catch below wraps.
                scmCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Int32 argument, so both placeholders
                ' are sent as int parameters.
                scmCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dt As New clsRalbetoDtSpecialsCompany
                    ' The adapter maps result columns to the typed table's columns by name. The
                    ' selected column names must therefore match the table's definitions, or extra
                    ' columns are added.
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort does not reach callers wrapped in an
            ' ApplicationException like every other failure.
            Throw
        Catch exError As Exception
            ' The original exception stays as InnerException and its text is copied into the
            ' message. A timeout, for example, reads as the method label followed by the
            ' SqlException text.
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetDataTableSort
    '****************************************************************
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal intSpecialID As Int32, _
        ByVal intCompanyID As Int32 _
    ) As clsRalbetoDtSpecialsCompany
        ' Same key-filtered query as GetDataTable plus an ORDER BY. The two Int32 filters stay
        ' parameterized, while the sort text is concatenated into the statement.
        Try
            ' strOrderBy is appended as given after ORDER BY, so it must be a valid sort list
            ' such as "[CompanyID] DESC".
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dt As New clsRalbetoDtSpecialsCompany
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The label reads GetDataTable, not GetDataTableSort, so a logged message with that
            ' label may come from either method.
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetDataSet
    '****************************************************************
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection _
    ) As clsRalbetoDsSpecialsCompany
        ' Without a WHERE clause this loads every row of the table in one round trip.
        Try
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    ' The table name passed to Fill decides where the rows land. If the typed
                    ' dataset already defines a SpecialsCompany table, the rows are added to it.
                    ' Otherwise the adapter creates a new table under that name.
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetDataSetSort
    '****************************************************************
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection _
    ) As clsRalbetoDsSpecialsCompany
        Try
            ' Unfiltered like the parameterless GetDataSet, with the rows put in the order given
            ' by the OrderByTerm result.
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' This overload reports itself as GetDataSet, the same label the unsorted overload
            ' uses.
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetDataSet
    '****************************************************************
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsSpecialsCompany
        Try
            ' Collects one predicate per supplied parameter. The predicates are joined with AND
            ' after the loop.
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            ' Each parameter name doubles as a column name. A SqlParameter named "@CompanyID" with
            ' value 7 gives the predicate "[CompanyID] = @CompanyID".
            For Each spParam As SqlParameter In aspParams
                ' This check runs before any SQL is sent. Its ApplicationException is itself
                ' caught by the general handler below, so the caller receives it wrapped a second
                ' time, with both messages in the outer text.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name. The bracketed column therefore loses
                ' the prefix while the placeholder keeps it. The name enters the SQL text as
                ' written, so it must match a column of SpecialsCompany or the server rejects the
                ' statement.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the list stays empty and no WHERE clause is added, so every row
            ' comes back. Two parameters give "[SpecialID] = @SpecialID AND [CompanyID] =
            ' @CompanyID".
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached to this command. SqlClient
                ' refuses a parameter that already belongs to another command's collection, so
                ' callers pass new parameter objects on each call.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetDataSetSort
    '****************************************************************
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsSpecialsCompany
        ' Same equality filter as the ParamArray GetDataSet overload, followed by a sort.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY goes after the optional WHERE clause. With no parameters the statement is
            ' simply the whole table, sorted.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetDataSetLike
    '****************************************************************
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsSpecialsCompany
        ' Works like the ParamArray GetDataSet overload, except that string-valued parameters are
        ' matched with LIKE instead of equality.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value. A parameter "@CompanyID" with
                ' the string "1%" gives "[CompanyID] LIKE @CompanyID", which matches values that
                ' start with 1. The caller must supply any wildcards in the value itself.
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not strings use equality, and this includes DBNull.Value.
                    ' Under the usual ANSI_NULLS setting, comparing with NULL through = matches no
                    ' row.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetDataSetLikeSort
    '****************************************************************
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsSpecialsCompany
        ' Combines the LIKE-or-equality filter of GetDataSetLike with the trailing sort of the
        ' ParamArray GetDataSetSort.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' Appended after the optional WHERE clause, so the sort applies to whatever the
            ' pattern filter let through.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetDataSet
    '****************************************************************
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal intSpecialID As Int32, _
        ByVal intCompanyID As Int32 _
    ) As clsRalbetoDsSpecialsCompany
        ' Dataset counterpart of GetDataTable. It uses the same parameterized key filter, but the
        ' rows go into the SpecialsCompany table of a new typed dataset.
        Try
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetDataSetSort
    '****************************************************************
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal intSpecialID As Int32, _
        ByVal intCompanyID As Int32 _
    ) As clsRalbetoDsSpecialsCompany
        ' Adds the OrderByTerm sort to the key-filtered query. With both keys fixed, the order
        ' only matters when several rows share the pair.
        Try
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetRecord
    '****************************************************************
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal intSpecialID As Int32, _
        ByVal intCompanyID As Int32 _
    ) As clsRalbetoDsSpecialsCompany
        ' Runs the same statement as the key-based GetDataSet and returns the whole dataset, not a
        ' single row. The caller reads the SpecialsCompany table, which holds zero or more
        ' matches.
        Try
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Errors from this method and from both other GetRecord-labelled methods carry the
            ' same GetRecord prefix.
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetRecord: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetRecord
    '****************************************************************
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsSpecialsCompany
        ' Equality filter built from the parameters exactly as in the ParamArray GetDataSet
        ' overload. Called with no parameters, it returns every row.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetRecord: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetRecordLike
    '****************************************************************
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsSpecialsCompany
        ' Uses the same LIKE-or-equality filter as GetDataSetLike and returns a dataset rather
        ' than a row.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim ds As New clsRalbetoDsSpecialsCompany
                    sdaAdapter.Fill(ds, "SpecialsCompany")
                    Return ds
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Reports itself as GetRecord, so its errors cannot be told apart by label from those
            ' of the two GetRecord overloads.
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetRecord: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
    End Function

    '****************************************************************
    ' GetDataRow
    '****************************************************************
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDrSpecialsCompany
        ' Stays Nothing when the query returns no rows, and that is what the caller then receives.
        Dim dr As clsRalbetoDrSpecialsCompany = Nothing
        Try
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            ' SqlClient requires a command to carry the connection's pending local transaction, so
            ' stTransaction must be that transaction. Nothing is accepted when no transaction is
            ' open.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' No WHERE clause is applied here, so the whole table is read only to keep its
                    ' first row.
                    Using dt As New clsRalbetoDtSpecialsCompany
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Only the first row is kept and any later rows are dropped. With
                            ' no ORDER BY, the server decides which row comes first. The cast
                            ' needs the typed table to produce clsRalbetoDrSpecialsCompany rows,
                            ' and an InvalidCastException would be wrapped below.
                            dr = DirectCast(dt.Rows(0), clsRalbetoDrSpecialsCompany)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
        ' Reached only after a successful read. The value is either the first row or Nothing.
        Return dr
    End Function

    '****************************************************************
    ' GetDataRow
    '****************************************************************
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDrSpecialsCompany
        Dim dr As clsRalbetoDrSpecialsCompany = Nothing
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            ' Parameters become equality predicates exactly as in the ParamArray GetDataSet
            ' overload, including the same '@' check and double wrapping of its error.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' The same transaction rule as the parameterless GetDataRow applies, and the filter
            ' parameters travel inside that transaction.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dt As New clsRalbetoDtSpecialsCompany
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Only the first matching row is kept, as in the parameterless
                            ' overload. With several matches, the server's row order decides which
                            ' one is returned.
                            dr = DirectCast(dt.Rows(0), clsRalbetoDrSpecialsCompany)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
        ' Nothing when the filters matched no row.
        Return dr
    End Function

    '****************************************************************
    ' GetDataRowLike
    '****************************************************************
    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDrSpecialsCompany
        Dim dr As clsRalbetoDrSpecialsCompany = Nothing
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A string value becomes a LIKE pattern as in GetDataSetLike. A pattern can match
                ' many rows, of which only the first is returned.
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' The same transaction rule as the other GetDataRow overloads applies to this command.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dt As New clsRalbetoDtSpecialsCompany
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            dr = DirectCast(dt.Rows(0), clsRalbetoDrSpecialsCompany)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Reports itself as GetDataRow, the same label both other row readers use.
            Throw New System.ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: Error retrieving data from table ""SpecialsCompany"": " & exError.Message, exError)
        End Try
        ' Either the first row matching the patterns and equalities, or Nothing when none matched.
        Return dr
    End Function

#End Region

End Class
