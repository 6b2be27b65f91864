' Reads rows of the Operator table into typed ADO.NET containers: clsDsOperator datasets,
' clsDtOperator tables and single clsDrOperator rows. Every query selects the same ten columns.
' The overloads differ in three ways: how they filter (a Short operator code, equality on
' caller-supplied SqlParameter objects, or LIKE for string-valued parameters), whether an ORDER BY
' is appended, and whether they open their own connection from
' modGlobals.Connection.PcsConnectionString or run on one the caller passes in. Parameter names
' double as column names, so a parameter called @fldOperatorName filters the fldOperatorName
' column. Any failure other than a thread abort reaches the caller as an ApplicationException
' whose inner exception is the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOperator

#Region "Data Access Methods"

    ''' <summary>
    ''' Returns every Operator row that matches all supplied parameters by equality, in a dataset
    ''' filled over a private connection. Calling it with no arguments passes an empty array, so no
    ''' WHERE is added and the whole table comes back. A filter that matches nothing still yields a
    ''' dataset, just with no rows. A Short argument binds to the GetDataSet(Short) overload instead
    ''' of this one.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator

        ' The ThreadAbortException catch comes before the general one because Visual Basic tests
        ' Catch clauses in order; swapping them would wrap a thread abort in an
        ' ApplicationException.
        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================
            Dim odsDataSet As clsDsOperator

            ' Construct WHERE clause
            Dim aWhere As New List(Of String)

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            ' Each element becomes one condition, in array order; only the names are used to build
            ' the text, the values are left to the bound parameters.
            For Each spaParam As SqlParameter In aspParams
                ' Names must start with '@' because the same name is written into the SQL text as
                ' the placeholder. This exception is raised inside the Try, so the caller receives
                ' it as the InnerException of the wrapping ApplicationException from the catch
                ' block below. A Nothing element in the array would instead raise a
                ' NullReferenceException here, also wrapped.
                If Not spaParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spaParam.ParameterName)
                ' The column name is the parameter name with '@' removed from both ends, placed in
                ' brackets. Example: a parameter named @fldOperatorActive yields the condition
                ' [fldOperatorActive] = @fldOperatorActive. A name that is not a column of
                ' Operator is not caught here; it fails when SQL Server runs the statement, and
                ' that SqlException is wrapped.
                aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spaParam.ParameterName)
            Next
            ' Conditions are joined with AND, so each extra parameter narrows the result. Example:
            ' @fldOperatorActive and @fldOperatorMaster give WHERE [fldOperatorActive] =
            ' @fldOperatorActive AND [fldOperatorMaster] = @fldOperatorMaster. Because the test is
            ' plain equality, a parameter whose value is DBNull matches no rows under SQL Server's
            ' default ANSI_NULLS setting.
            If aWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhere.ToArray(), " AND ")

            ' Setup the connection and Data Adapter
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()

                ' Setup the command object
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The timeout is in seconds; a query running longer than 30 seconds raises a
                    ' SqlException, which the catch block wraps.
                    scCommand.CommandTimeout = 30

                    ' Add the Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Setup the Data Adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Fill the DataSet
                        odsDataSet = New clsDsOperator()
                        ' Fill executes the query and loads the rows into the dataset's table
                        ' named "Operator". The caller's SqlParameter objects were attached to
                        ' this command just above. ADO.NET lets a SqlParameter belong to only one
                        ' command's parameter collection at a time, so pass fresh instances rather
                        ' than ones already added to another command.
                        sdaDataAdapter.Fill(odsDataSet, "Operator")
                    End Using
                End Using
                ' Leaving the Using block by an exception still disposes, and so closes, the
                ' connection; this explicit Close covers only the normal path.
                scConnection.Close()
            End Using

            ' ========================================================
            ' Return the retrieved data
            ' ========================================================
            Return odsDataSet
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same filtering as the equality GetDataSet overload, with strOrderBy routed through
    ''' OrderByTerm and placed after the WHERE. SQL Server parameters carry values only, so the sort
    ''' text becomes part of the statement while the filter values stay bound. A Short as the second
    ''' argument selects the GetDataSetSort(String, Short) overload; SqlParameter arguments land
    ''' here.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator

        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================
            Dim odsDataSet As clsDsOperator

            ' Construct WHERE clause
            Dim aWhere As New List(Of String)

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            For Each spaParam As SqlParameter In aspParams
                If Not spaParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spaParam.ParameterName)
                aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spaParam.ParameterName)
            Next
            If aWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhere.ToArray(), " AND ")
            ' strOrderBy is appended as SQL text after any WHERE, so it must be a valid ORDER BY
            ' list such as "[fldOperatorName] DESC".
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Setup the connection and Data Adapter
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()

                ' Setup the command object
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Setup the Data Adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Fill the DataSet
                        odsDataSet = New clsDsOperator()
                        ' Rows arrive in ORDER BY sequence and Fill appends them in that order, so
                        ' the table's row order is the sort order until the caller sorts or edits
                        ' it.
                        sdaDataAdapter.Fill(odsDataSet, "Operator")
                    End Using
                End Using
                scConnection.Close()
            End Using

            ' ========================================================
            ' Return the retrieved data
            ' ========================================================
            Return odsDataSet
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator

        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================
            Dim odsDataSet As clsDsOperator

            ' Construct WHERE clause
            Dim aWhere As New List(Of String)

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            ' The '@' check and column derivation are the same as in GetDataSet; only the
            ' comparison operator depends on the value.
            For Each spaParam As SqlParameter In aspParams
                If Not spaParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spaParam.ParameterName)
                ' The choice depends on the runtime type of Value. A String gives LIKE; anything
                ' else, including Nothing or DBNull, gives '='. A parameter declared as NVarChar
                ' whose Value is not a String therefore still gets equality.
                If TypeOf spaParam.Value Is String Then
                    ' The characters %, _ and [ in the value keep their LIKE meaning; to match
                    ' them literally the caller must escape them, for example [%] for a literal
                    ' percent sign.
                    aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spaParam.ParameterName)
                Else
                    ' Example: @fldOperatorCode with a Short value of 7 yields [fldOperatorCode] =
                    ' @fldOperatorCode, an exact match.
                    aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spaParam.ParameterName)
                End If
            Next
            ' Mixed conditions still combine with AND. Example: @fldOperatorName = "A%" and
            ' @fldOperatorActive = True give WHERE [fldOperatorName] LIKE @fldOperatorName AND
            ' [fldOperatorActive] = @fldOperatorActive.
            If aWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhere.ToArray(), " AND ")

            ' Setup the connection and Data Adapter
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()

                ' Setup the command object
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Setup the Data Adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Fill the DataSet
                        odsDataSet = New clsDsOperator()
                        sdaDataAdapter.Fill(odsDataSet, "Operator")
                    End Using
                End Using
                scConnection.Close()
            End Using

            ' ========================================================
            ' Return the retrieved data
            ' ========================================================
            Return odsDataSet
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataSetLike with the appended ORDER BY of
    ''' GetDataSetSort. The String comes first, followed by any number of parameters; with none, the
    ''' whole table is returned with the ORDER BY applied.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator

        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================
            Dim odsDataSet As clsDsOperator

            ' Construct WHERE clause
            Dim aWhere As New List(Of String)

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            For Each spaParam As SqlParameter In aspParams
                If Not spaParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spaParam.ParameterName)
                If TypeOf spaParam.Value Is String Then
                    aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spaParam.ParameterName)
                Else
                    aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spaParam.ParameterName)
                End If
            Next
            If aWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhere.ToArray(), " AND ")
            ' Same rule as in GetDataSetSort: strOrderBy must be a valid column list, and an empty
            ' value leaves the rows unsorted.
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Setup the connection and Data Adapter
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()

                ' Setup the command object
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Setup the Data Adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Fill the DataSet
                        odsDataSet = New clsDsOperator()
                        sdaDataAdapter.Fill(odsDataSet, "Operator")
                    End Using
                End Using
                scConnection.Close()
            End Using

            ' ========================================================
            ' Return the retrieved data
            ' ========================================================
            Return odsDataSet
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fetches the rows whose fldOperatorCode equals the given code, using a fixed statement
    ''' instead of the generic parameter builder. Passing a Short selects this overload over the
    ''' ParamArray one. The result is a dataset even when the code does not exist, so callers check
    ''' the Operator table's row count, not for Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(shtfldOperatorCode As Short) As clsDsOperator

        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================
            Dim odsDataSet As clsDsOperator

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"

            ' Setup the connection and Data Adapter
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()

                ' Setup the command object
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the Parameters
                    scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

                    ' Setup the Data Adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Fill the DataSet
                        odsDataSet = New clsDsOperator()
                        ' The code travels as a bound parameter, and AddWithValue derives its SQL
                        ' type, smallint, from the Short value, matching @fldOperatorCode in the
                        ' statement text.
                        sdaDataAdapter.Fill(odsDataSet, "Operator")
                    End Using
                End Using
                scConnection.Close()
            End Using

            ' ========================================================
            ' Return the retrieved data
            ' ========================================================
            Return odsDataSet
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters by operator code as GetDataSet(Short) does and appends OrderByTerm(strOrderBy)
    ''' inside the statement literal. Overload resolution separates the two GetDataSetSort forms:
    ''' (String, Short) resolves here, and (String, SqlParameter, ...) resolves to the ParamArray
    ''' version.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, shtfldOperatorCode As Short) As clsDsOperator

        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================
            Dim odsDataSet As clsDsOperator

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode ORDER BY " & OrderByTerm(strOrderBy)

            ' Setup the connection and Data Adapter
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()

                ' Setup the command object
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the Parameters
                    scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

                    ' Setup the Data Adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Fill the DataSet
                        odsDataSet = New clsDsOperator()
                        sdaDataAdapter.Fill(odsDataSet, "Operator")
                    End Using
                End Using
                scConnection.Close()
            End Using

            ' ========================================================
            ' Return the retrieved data
            ' ========================================================
            Return odsDataSet
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Short) and returns the same dataset shape; only the error
    ''' message prefix differs, naming GetRecord. A missing code gives an empty Operator table, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetRecord(shtfldOperatorCode As Short) As clsDsOperator

        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================
            Dim odsDataSet As clsDsOperator

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"

            ' Setup the connection and Data Adapter
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()

                ' Setup the command object
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the Parameters
                    scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

                    ' Setup the Data Adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Fill the DataSet
                        odsDataSet = New clsDsOperator()
                        sdaDataAdapter.Fill(odsDataSet, "Operator")
                    End Using
                End Using
                scConnection.Close()
            End Using

            ' ========================================================
            ' Return the retrieved data
            ' ========================================================
            Return odsDataSet
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetRecord: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same statement and result as GetDataSet with parameters, apart from the GetRecord
    ''' error prefix. Nothing limits the result to one row: parameters matching several operators
    ''' return all of them, and no parameters return the full table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator

        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================
            Dim odsDataSet As clsDsOperator

            ' Construct WHERE clause
            Dim aWhere As New List(Of String)

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            For Each spaParam As SqlParameter In aspParams
                If Not spaParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spaParam.ParameterName)
                aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spaParam.ParameterName)
            Next
            If aWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhere.ToArray(), " AND ")

            ' Setup the connection and Data Adapter
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()

                ' Setup the command object
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Setup the Data Adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Fill the DataSet
                        odsDataSet = New clsDsOperator()
                        sdaDataAdapter.Fill(odsDataSet, "Operator")
                    End Using
                End Using
                scConnection.Close()
            End Using

            ' ========================================================
            ' Return the retrieved data
            ' ========================================================
            Return odsDataSet
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetRecord: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The GetRecord counterpart of GetDataSetLike: String values are matched with LIKE and all
    ''' others with '=', and every matching row is returned, not only the first.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator

        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================
            Dim odsDataSet As clsDsOperator

            ' Construct WHERE clause
            Dim aWhere As New List(Of String)

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            For Each spaParam As SqlParameter In aspParams
                If Not spaParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spaParam.ParameterName)
                If TypeOf spaParam.Value Is String Then
                    aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spaParam.ParameterName)
                Else
                    aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spaParam.ParameterName)
                End If
            Next
            If aWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhere.ToArray(), " AND ")

            ' Setup the connection and Data Adapter
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()

                ' Setup the command object
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the Parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Setup the Data Adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Fill the DataSet
                        odsDataSet = New clsDsOperator()
                        sdaDataAdapter.Fill(odsDataSet, "Operator")
                    End Using
                End Using
                scConnection.Close()
            End Using

            ' ========================================================
            ' Return the retrieved data
            ' ========================================================
            Return odsDataSet
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetRecord: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs on the caller's connection, which this method never opens, closes or disposes.
    ''' SqlDataAdapter.Fill opens a closed connection for the call and closes it afterwards, and it
    ''' leaves an already open one open, so either state works. The command is not given any
    ''' SqlTransaction, so SqlClient refuses to run it on a connection with a pending local
    ''' transaction. Returns the first Operator row, or Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrOperator

        ' Declared before the Try so that its value survives to the Return after End Try; it stays
        ' Nothing when no row is read.
        Dim odrDataRow As clsDrOperator = Nothing
        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

            ' Setup the command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Setup the Data Adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataTable
                    Using odtDataTable As New clsDtOperator()
                        ' The whole table is loaded even though only one row is returned. With no
                        ' WHERE or ORDER BY, SQL Server guarantees no row order, so which operator
                        ' comes first is not defined.
                        sdaDataAdapter.Fill(odtDataTable)

                        ' ========================================================
                        ' Retrieve the first row of data
                        ' ========================================================
                        If odtDataTable.Rows.Count > 0 Then
                            ' The cast assumes the typed table creates its rows as clsDrOperator;
                            ' an InvalidCastException would be wrapped by the catch below. The row
                            ' still belongs to odtDataTable, so its Table property refers to that
                            ' table after the Using block ends.
                            odrDataRow = CType(odtDataTable.Rows(0), clsDrOperator)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

        ' ========================================================
        ' Return the retrieved data
        ' ========================================================
        Return odrDataRow

    End Function

    ''' <summary>
    ''' Uses the caller-managed connection, as GetDataRow(SqlConnection) does. Parameters are
    ''' combined with AND by equality exactly as in GetDataSet, but only the first matching row is
    ''' returned, or Nothing when none match. With several matches and no ORDER BY, which one comes
    ''' first is not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrOperator

        Dim odrDataRow As clsDrOperator = Nothing
        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================

            ' Construct WHERE clause
            Dim aWhere As New List(Of String)

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            For Each spaParam As SqlParameter In aspParams
                If Not spaParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spaParam.ParameterName)
                aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spaParam.ParameterName)
            Next
            If aWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhere.ToArray(), " AND ")

            ' Setup the command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Add the Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Setup the Data Adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataTable
                    Using odtDataTable As New clsDtOperator()
                        sdaDataAdapter.Fill(odtDataTable)

                        ' ========================================================
                        ' Retrieve the first row of data
                        ' ========================================================
                        If odtDataTable.Rows.Count > 0 Then
                            ' Example: filtering on @fldOperatorActive = True with three active
                            ' operators returns one of them here, whereas GetRecord with the same
                            ' parameter returns all three.
                            odrDataRow = CType(odtDataTable.Rows(0), clsDrOperator)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

        ' ========================================================
        ' Return the retrieved data
        ' ========================================================
        Return odrDataRow

    End Function

    ''' <summary>
    ''' Applies the GetDataSetLike filter rule (String values by LIKE, others by '=') on the
    ''' caller's connection and returns only the first matching row, or Nothing. A pattern such as
    ''' "S%" may match several operators; the one returned is whichever the server sends first.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrOperator

        Dim odrDataRow As clsDrOperator = Nothing
        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================

            ' Construct WHERE clause
            Dim aWhere As New List(Of String)

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            For Each spaParam As SqlParameter In aspParams
                If Not spaParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spaParam.ParameterName)
                If TypeOf spaParam.Value Is String Then
                    aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spaParam.ParameterName)
                Else
                    aWhere.Add("[" & spaParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spaParam.ParameterName)
                End If
            Next
            If aWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhere.ToArray(), " AND ")

            ' Setup the command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Add the Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Setup the Data Adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataTable
                    Using odtDataTable As New clsDtOperator()
                        ' Every row matching the filter is loaded into the table; all but the
                        ' first are discarded with the table when the Using block ends.
                        sdaDataAdapter.Fill(odtDataTable)

                        ' ========================================================
                        ' Retrieve the first row of data
                        ' ========================================================
                        If odtDataTable.Rows.Count > 0 Then
                            odrDataRow = CType(odtDataTable.Rows(0), clsDrOperator)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

        ' ========================================================
        ' Return the retrieved data
        ' ========================================================
        Return odrDataRow

    End Function

    ''' <summary>
    ''' Looks up one operator by code on the caller's connection. The result is Nothing when no row
    ''' has that code; if several rows shared it, the first one read would be returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, shtfldOperatorCode As Short) As clsDrOperator

        Dim odrDataRow As clsDrOperator = Nothing
        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"

            ' Setup the command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Add the Parameters
                scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

                ' Setup the Data Adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataTable
                    Using odtDataTable As New clsDtOperator()
                        ' Only rows carrying this code are loaded. The count check below turns an
                        ' unknown code into Nothing instead of an IndexOutOfRangeException from
                        ' Rows(0).
                        sdaDataAdapter.Fill(odtDataTable)

                        ' ========================================================
                        ' Retrieve the first row of data
                        ' ========================================================
                        If odtDataTable.Rows.Count > 0 Then
                            odrDataRow = CType(odtDataTable.Rows(0), clsDrOperator)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

        ' ========================================================
        ' Return the retrieved data
        ' ========================================================
        Return odrDataRow

    End Function

    ''' <summary>
    ''' Returns every Operator row in a new clsDtOperator. Unlike in the GetDataRow overloads, this
    ''' table is not disposed here and belongs to the caller. The connection is the caller's to
    ''' manage, as in GetDataRow. An empty Operator table gives a table with no rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtOperator

        Try
            ' ========================================================
            ' Retrieve the requested data
            ' ========================================================
            Dim odtDataTable As clsDtOperator

            ' Complete SQL statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

            ' Setup the command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Setup the Data Adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataTable
                    odtDataTable = New clsDtOperator()
                    ' With no WHERE and no ORDER BY, all rows load in whatever order the server
                    ' returns them.
                    sdaDataAdapter.Fill(odtDataTable)
                End Using
            End Using

            ' ========================================================
            ' Return the retrieved data
            ' ========================================================
            Return odtDataTable
        Catch exThread As Threading.ThreadAbortException
            ' Let ThreadAbortException through, do nothing
            Throw
        Catch ex As Exception
            ' Wrap specific exception 
            Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & _
                ex.Message, ex)
        End Try

    End Function

#End Region

End Class
