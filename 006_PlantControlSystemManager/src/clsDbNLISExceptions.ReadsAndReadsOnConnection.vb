' Reads rows of the NLISExceptions table, always selecting the same seven columns, and returns
' them as typed datasets, typed tables or a single typed row. The filtered overloads turn each
' SqlParameter's name, minus its '@', into a column test and join the tests with AND, so the
' parameter names act as column names and the values travel only as query parameters. The Like
' overloads test string values with LIKE instead of '='. The sorted overloads append an ORDER BY
' text that must first pass ValidateNLISExceptionsOrderBy. Dataset-returning methods open and
' dispose their own connection from the global connection string, while the DataRow and DataTable
' methods run on a connection the caller supplies, and every public method rewraps any failure
' except a thread abort as an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbNLISExceptions


#Region " Public Methods "

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISExceptions
        Try
            Dim astrMatches As New List(Of String)
            ' The columns are listed explicitly, and Fill maps them onto the typed table's columns
            ' by name.
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                ' The '@' check runs before any SQL is built. Because the throw is inside Try, the
                ' caller sees it wrapped a second time by the general catch.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so '@fldNLISExceptionType' yields
                ' '[fldNLISExceptionType] = @fldNLISExceptionType'.
                astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Zero parameters leave astrMatches empty, so no WHERE is added and the whole table is
            ' read.
            If astrMatches.Count > 0 Then
                ' Two parameters give, for example, ' WHERE [fldNLISExceptionType] =
                ' @fldNLISExceptionType AND [fldNLISExceptionRFID] = @fldNLISExceptionRFID'.
                strSql &= " WHERE " & Join(astrMatches.ToArray, " AND ")
            End If
            ' This method owns the connection: it is opened from the global connection string and
            ' disposed by Using even when Fill throws.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The timeout is in seconds; a query running longer raises a SqlException,
                    ' which the catch below wraps.
                    scCommand.CommandTimeout = 30
                    ' The caller's own parameter objects are added, so the placeholders written
                    ' into the WHERE text bind to the values they carry.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Fill with a table name loads the rows into the dataset table called
                        ' NLISExceptions, creating it if the dataset has none. The function-name
                        ' variable carries the dataset out as the result.
                        GetDataSet = New clsDsNLISExceptions
                        sdaDataAdapter.Fill(GetDataSet, "NLISExceptions")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so code that watches for
            ' that exception type still sees it.
            Throw
        Catch Ex As Exception
            ' Any other failure, including the '@' check above, becomes an ApplicationException
            ' carrying the original as InnerException.
            Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same equality filter as GetDataSet, plus an ORDER BY built from strOrderBy. A null
    ''' or empty strOrderBy still produces an ORDER BY clause, but one that imposes no order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISExceptions
        Try
            Dim astrMatches As New List(Of String)
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters and an empty order text, the final SQL ends 'FROM
            ' [NLISExceptions] ORDER BY (SELECT NULL)'.
            If astrMatches.Count > 0 Then
                strSql &= " WHERE " & Join(astrMatches.ToArray, " AND ")
            End If
            ' The order text is validated before it is concatenated into the SQL, and before any
            ' connection is opened, so a bad sort throws without touching the server. ORDER BY
            ' must come after WHERE, which is why this append follows the filter step.
            strSql &= " ORDER BY " & ValidateNLISExceptionsOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsNLISExceptions
                        sdaDataAdapter.Fill(GetDataSetSort, "NLISExceptions")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataSet, except that each parameter whose Value is a String is tested with
    ''' LIKE, so callers put SQL wildcards such as '%' in the value. Other values, such as numbers
    ''' and dates, keep '='.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISExceptions
        Try
            Dim astrMatches As New List(Of String)
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test uses the runtime type of Value: a value of Nothing or DBNull is not a
                ' String, so it gets '='.
                If TypeOf spParam.Value Is String Then
                    ' For example, '@fldNLISExceptionRFID' with value 'ABC%' gives
                    ' '[fldNLISExceptionRFID] LIKE @fldNLISExceptionRFID', which matches RFIDs
                    ' beginning with ABC.
                    astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrMatches.Count > 0 Then
                strSql &= " WHERE " & Join(astrMatches.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsDsNLISExceptions
                        sdaDataAdapter.Fill(GetDataSetLike, "NLISExceptions")
                    End Using
                End Using
                ' Dispose at End Using also closes the connection, so it is released on the
                ' exception path as well.
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataSetLike with the validated ORDER BY of GetDataSetSort,
    ''' appending the ORDER BY last.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISExceptions
        Try
            Dim astrMatches As New List(Of String)
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrMatches.Count > 0 Then
                strSql &= " WHERE " & Join(astrMatches.ToArray, " AND ")
            End If
            ' The validated text is appended exactly as given: 'fldNLISExceptionDate DESC'
            ' produces '... ORDER BY fldNLISExceptionDate DESC'.
            strSql &= " ORDER BY " & ValidateNLISExceptionsOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsDsNLISExceptions
                        sdaDataAdapter.Fill(GetDataSetLikeSort, "NLISExceptions")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by fldNLISExceptionID using a fixed WHERE clause. When no row has that ID, the
    ''' result is a dataset whose NLISExceptions table has no rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal lngfldNLISExceptionID As Long) As clsDsNLISExceptions
        Try
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions] " & _
                    "WHERE " & _
                            "[fldNLISExceptionID] = @fldNLISExceptionID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the Long, giving a BigInt
                    ' parameter.
                    scCommand.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsNLISExceptions
                        sdaDataAdapter.Fill(GetDataSet, "NLISExceptions")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Performs the same ID lookup with a validated ORDER BY. The validator runs while strSql is
    ''' being built, so a bad order text throws before the connection is created.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal lngfldNLISExceptionID As Long) As clsDsNLISExceptions
        Try
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions] " & _
                    "WHERE " & _
                            "[fldNLISExceptionID] = @fldNLISExceptionID " & _
                    "ORDER BY " & ValidateNLISExceptionsOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsNLISExceptions
                        sdaDataAdapter.Fill(GetDataSetSort, "NLISExceptions")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Long) and returns the same kind of result; only the method
    ''' name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal lngfldNLISExceptionID As Long) As clsDsNLISExceptions
        Try
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions] " & _
                    "WHERE " & _
                            "[fldNLISExceptionID] = @fldNLISExceptionID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' An ID that matches nothing yields an empty table rather than Nothing, so
                        ' callers should check the row count.
                        GetRecord = New clsDsNLISExceptions
                        sdaDataAdapter.Fill(GetRecord, "NLISExceptions")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetRecord: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same equality filter as GetDataSet(ParamArray) and returns every matching row, not
    ''' just one; only the error text differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISExceptions
        Try
            Dim astrMatches As New List(Of String)
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrMatches.Count > 0 Then
                strSql &= " WHERE " & Join(astrMatches.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsNLISExceptions
                        sdaDataAdapter.Fill(GetRecord, "NLISExceptions")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetRecord: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Behaves the same as GetDataSetLike, returning all matching rows in a dataset, with string
    ''' values compared by LIKE.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISExceptions
        Try
            Dim astrMatches As New List(Of String)
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrMatches.Count > 0 Then
                strSql &= " WHERE " & Join(astrMatches.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsNLISExceptions
                        sdaDataAdapter.Fill(GetRecordLike, "NLISExceptions")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetRecord: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs on the caller's connection, which this method never opens, closes or disposes.
    ''' SqlDataAdapter.Fill opens a closed connection for the call and closes it again afterwards,
    ''' and leaves an already open one open. There is no WHERE or ORDER BY, so the row returned is
    ''' whichever row the server sends first.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection) As clsDbNLISExceptions.clsDrNLISExceptions
        ' Returns either NOTHING or just the first datarow
        GetDataRow = Nothing
        Try
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' A typed table is filled, and the cast below relies on this table producing
                    ' rows of the clsDrNLISExceptions type.
                    Using dt As New clsDbNLISExceptions.clsDtNLISExceptions
                        sdaDataAdapter.Fill(dt)
                        ' Only the first row is returned; an empty result leaves the Nothing
                        ' assigned above.
                        If dt.Rows.Count > 0 Then
                            GetDataRow = CType(dt.Rows(0), clsDbNLISExceptions.clsDrNLISExceptions)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the equality filter from GetDataSet but returns at most one row. With several matches,
    ''' the first row read is kept and the rest are dropped.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbNLISExceptions.clsDrNLISExceptions
        ' Returns either NOTHING or just the first datarow
        GetDataRow = Nothing
        Try
            Dim astrMatches As New List(Of String)
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrMatches.Count > 0 Then
                ' The parameters are checked and the SQL completed before the command touches the
                ' caller's connection.
                strSql &= " WHERE " & Join(astrMatches.ToArray, " AND ")
            End If

            ' The command runs on the caller's connection, so several reads can share one
            ' connection that the caller opened and later closes.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    Using dt As New clsDbNLISExceptions.clsDtNLISExceptions
                        sdaDataAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' No ORDER BY is given, so when several rows match, the server decides
                            ' which one arrives first.
                            GetDataRow = CType(dt.Rows(0), clsDbNLISExceptions.clsDrNLISExceptions)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' The LIKE form of GetDataRow: string values are matched as patterns and other values by
    ''' equality. It returns only the first matching row, or Nothing if none match.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbNLISExceptions.clsDrNLISExceptions
        ' Returns either NOTHING or just the first datarow
        GetDataRowLike = Nothing
        Try
            Dim astrMatches As New List(Of String)
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A value such as 'A_C' matches any three-character value beginning with A and
                ' ending with C, since '_' is a LIKE wildcard.
                If TypeOf spParam.Value Is String Then
                    astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrMatches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrMatches.Count > 0 Then
                strSql &= " WHERE " & Join(astrMatches.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    Using dt As New clsDbNLISExceptions.clsDtNLISExceptions
                        sdaDataAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            GetDataRowLike = CType(dt.Rows(0), clsDbNLISExceptions.clsDrNLISExceptions)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a row by fldNLISExceptionID on the caller's connection and returns Nothing when the
    ''' ID is absent.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldNLISExceptionID As Long) As clsDbNLISExceptions.clsDrNLISExceptions
        ' Returns either NOTHING or just the first datarow
        GetDataRow = Nothing
        Try
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions] " & _
                    "WHERE " & _
                            "[fldNLISExceptionID] = @fldNLISExceptionID"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The value is bound as a parameter, so the SQL text is identical for every ID.
                scCommand.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    Using dt As New clsDbNLISExceptions.clsDtNLISExceptions
                        sdaDataAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            GetDataRow = CType(dt.Rows(0), clsDbNLISExceptions.clsDrNLISExceptions)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of the table into a new typed table, unfiltered and unsorted, on the
    ''' caller's connection. An empty table in the database yields a table with no rows, never
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection) As clsDbNLISExceptions.clsDtNLISExceptions
        Try
            Dim strSql As String = _
                    "SELECT " & _
                            "[fldNLISExceptionID], " & _
                            "[fldNLISExceptionType], " & _
                            "[fldNLISExceptionNLISID], " & _
                            "[fldNLISExceptionRFID], " & _
                            "[fldNLISExceptionStatusCode], " & _
                            "[fldNLISExceptionProgramCode], " & _
                            "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Unlike in the DataRow methods, the table is not in a Using block, because it
                    ' is the result handed to the caller, who then owns it.
                    GetDataTable = New clsDbNLISExceptions.clsDtNLISExceptions
                    sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ThreadAbortEx As System.Threading.ThreadAbortException
            ' The abort is rethrown unchanged, the same as in the other methods.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region " Private Methods "

    ' Accepts only a comma separated list of the table's columns, each optionally followed by ASC or DESC
    Private Shared Function ValidateNLISExceptionsOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text means no particular order; it gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then
            ' '(SELECT NULL)' is a constant expression that SQL Server accepts after ORDER BY, so
            ' callers can always append ' ORDER BY ' plus this result.
            Return "(SELECT NULL)"
        End If
        ' The allowed names are exactly the seven selected columns; the matching below ignores
        ' case.
        Dim astrColumns() As String = { _
                "fldNLISExceptionID", _
                "fldNLISExceptionType", _
                "fldNLISExceptionNLISID", _
                "fldNLISExceptionRFID", _
                "fldNLISExceptionStatusCode", _
                "fldNLISExceptionProgramCode", _
                "fldNLISExceptionDate"}
        Dim strPart As String
        ' Each comma-separated term is checked separately. 'fldNLISExceptionDate DESC,
        ' [fldNLISExceptionID]' gives the terms 'fldNLISExceptionDate DESC' and '
        ' [fldNLISExceptionID]'.
        For Each strPart In strOrderBy.Split(","c)
            ' Spaces and tabs separate words, and runs of them collapse into one break. Other
            ' whitespace inside a term, such as a line break, stays within a word and then fails
            ' the column check.
            Dim astrWords() As String = strPart.Trim.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero words means an empty term, as produced by whitespace-only input or a trailing
            ' comma in 'fldNLISExceptionID,'. More than two words, as in 'fldNLISExceptionID DESC
            ' X', also fails.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' The first word must name a column, and the optional second word gives the direction.
            Dim strColumn As String = astrWords(0)
            ' Square brackets around a name are removed before lookup, so '[fldNLISExceptionID]'
            ' passes. '[]' is too short to be stripped and fails because it is not a column.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' The comparison ignores case, so 'fldnlisexceptiondate' is accepted.
            If Not astrColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid sort column: " & astrWords(0))
            End If
            ' A direction word, if present, must be ASC or DESC, in any letter case.
            If astrWords.Length = 2 AndAlso _
                    Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso _
                    Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid sort direction: " & astrWords(1))
            End If
        Next
        ' The caller's text is returned unchanged rather than rebuilt, so brackets, spacing and
        ' letter case stay as given. It reaches the SQL only after every term has passed the
        ' checks above, so it holds nothing but listed column names, brackets, ASC or DESC, commas
        ' and whitespace.
        Return strOrderBy
    End Function

#End Region

End Class
