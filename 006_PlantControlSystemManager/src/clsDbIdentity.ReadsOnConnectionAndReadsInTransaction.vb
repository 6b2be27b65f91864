Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Threading
Imports System.Data
Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbIdentity

#Region "Order By check"

    ' Accepts a list of column names, bracketed names or ordinals, each optionally followed by ASC or DESC.
    Private Shared ReadOnly rxIdentityOrderBy As New Regex( _
        "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?)*\s*$", _
        RegexOptions.IgnoreCase)

#End Region

#Region "Queries"

    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataSet with all records of the table, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing all the columns to order the results (comma seperated).
    ''' Each column name is followed optionally by ASC (default) or DESC. 
    ''' You can use the ordinal of the column name rather than the name iself,
    ''' for example: GetDataSetSort("2 DESC, 1 DESC, [Primary Key] ASC", ...)
    ''' </param>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsIdentity

        ' Reads every row, sorted by strOrderBy. Any failure inside, including a rejected
        ' ORDER BY, leaves as an ApplicationException with the original as InnerException.
        ' Only ThreadAbortException escapes as is.
        Try
            ' Create the necessary string.
            Dim strSqlCmd As String

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] ORDER BY " & CheckIdentityOrderBy(strOrderBy)

            ' Create a new Command object.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection)
                ' The timeout is in seconds, and 30 is also the SqlCommand default. A slower
                ' query ends in a SqlException, which the Catch below wraps.
                sqlComm.CommandTimeout = 30

                ' Fill the DataSet with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataSet.
                    Dim dsDataSet As New clsDsIdentity
                    ' Fill opens scConnection if it is closed and closes it again afterwards;
                    ' an open connection is left open. Rows go into the set's table named
                    ' "Identity". If the set had no table by that name, Fill would add a new
                    ' untyped one instead.
                    sdaAdapter.Fill(dsDataSet, "Identity")

                    ' Return the DataSet.
                    Return dsDataSet
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            ' ex is kept as InnerException, so callers can still reach SqlException details
            ' such as Number.
            Throw New ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataSet from the database, based on optional 
    ''' filtering criteria. Each column can be filtered by itself and not the others. 
    ''' Filtering the PrimaryKey returns a DataSet with 1 record.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the query (SELECT)
    ''' statement (i.e. the WHERE clause).</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity

        ' Builds "... WHERE [col] = @col AND ..." from the parameters. With no parameters the
        ' WHERE is left off and every row comes back. An empty result is an empty set, never
        ' Nothing.
        Try
            ' Create the necessary string and SqlParameter objects.
            Dim strSqlCmd As String
            Dim spParameter As SqlParameter

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Add all the filters fields (WHERE clause).
            Dim alFilters As New List(Of String)
            ' Each parameter name doubles as the column name, so it must match a column of
            ' Identity. Example: "@fldIdentityNumber" with value 5 adds "[fldIdentityNumber] =
            ' @fldIdentityNumber".
            For Each spParameter In aspParams
                ' This check runs before any SQL is sent. A Nothing element or a Nothing name
                ' also fails here, and the Catch below wraps the resulting exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Trim strips every leading and trailing "@" to form the bracketed column
                ' name. The placeholder after "=" keeps the untrimmed name, so it matches the
                ' parameter added below.
                alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParameter.ParameterName)
            Next

            ' If we have specified filters, add them to the string separated by "AND"s.
            If alFilters.Count > 0 Then strSqlCmd &= " WHERE " & Join(alFilters.ToArray, " AND ")


            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection)
                ' The caller's SqlParameter objects are attached to this command below. An
                ' object already held by another parameter collection is rejected with an
                ' ArgumentException, so each call needs its own parameter objects.
                sqlComm.CommandTimeout = 30
                ' Fill all the SELECT parameters to filter the SELECT query.
                sqlComm.Parameters.AddRange(aspParams)

                ' Fill the DataSet with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataSet.
                    Dim dsDataSet As New clsDsIdentity
                    ' The WHERE text and the parameter collection come from the same array, so
                    ' every placeholder has its value.
                    sdaAdapter.Fill(dsDataSet, "Identity")

                    ' Return the DataSet.
                    Return dsDataSet
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataSet from the database, based on optional 
    ''' filtering criteria, sorted. Each column can be filtered by itself and not the others. 
    ''' Filtering the PrimaryKey returns a DataSet with 1 record.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing all the columns to order the results (comma seperated).
    ''' Each column name is followed optionally by ASC (default) or DESC. 
    ''' You can use the ordinal of the column name rather than the name iself,
    ''' for example: GetDataSetSort("2 DESC, 1 DESC, [Primary Key] ASC", ...)
    ''' </param>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the query (SELECT)
    ''' statement (i.e. the WHERE clause).</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity

        ' Filters the same way as GetDataSet with parameters, then sorts. Parameter names are
        ' checked before the ORDER BY, so a bad name is reported first.
        Try
            ' Create the necessary string and SqlParameter objects.
            Dim strSqlCmd As String
            Dim spParameter As SqlParameter

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Add all the filters fields (WHERE clause).
            Dim alFilters As New List(Of String)
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParameter.ParameterName)
            Next

            ' If we have specified filters, add them to the string separated by "AND"s.
            If alFilters.Count > 0 Then strSqlCmd &= " WHERE " & Join(alFilters.ToArray, " AND ")
            ' ORDER BY is appended after any WHERE, as SQL requires. CheckIdentityOrderBy
            ' throws before the command is created when the text fails.
            strSqlCmd &= " ORDER BY " & CheckIdentityOrderBy(strOrderBy)


            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection)
                sqlComm.CommandTimeout = 30
                ' Fill all the SELECT parameters to filter the SELECT query.
                sqlComm.Parameters.AddRange(aspParams)

                ' Fill the DataSet with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataSet.
                    Dim dsDataSet As New clsDsIdentity
                    sdaAdapter.Fill(dsDataSet, "Identity")

                    ' Return the DataSet.
                    Return dsDataSet
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataSet from the database, based on optional 
    ''' filtering criteria. String values are matched with LIKE, other values with =.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the query (SELECT)
    ''' statement (i.e. the WHERE clause).</param>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity

        ' String values are compared with LIKE, all other values with =. The value is sent as
        ' is, so wildcards such as "%" must already be in it. Example: "Mix%" matches every
        ' fldIdentityTable value that starts with Mix.
        Try
            ' Create the necessary string and SqlParameter objects.
            Dim strSqlCmd As String
            Dim spParameter As SqlParameter

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Add all the filters fields (WHERE clause).
            Dim alFilters As New List(Of String)
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' This tests the runtime type of Value, not SqlDbType. A Nothing or DBNull
                ' value takes the = branch, and a number passed as a String gets LIKE.
                If TypeOf (spParameter.Value) Is String Then
                    alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParameter.ParameterName)
                Else
                    alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParameter.ParameterName)
                End If
            Next

            ' If we have specified filters, add them to the string separated by "AND"s.
            If alFilters.Count > 0 Then strSqlCmd &= " WHERE " & Join(alFilters.ToArray, " AND ")


            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection)
                sqlComm.CommandTimeout = 30
                ' Fill all the SELECT parameters to filter the SELECT query.
                sqlComm.Parameters.AddRange(aspParams)

                ' Fill the DataSet with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataSet.
                    Dim dsDataSet As New clsDsIdentity
                    sdaAdapter.Fill(dsDataSet, "Identity")

                    ' Return the DataSet.
                    Return dsDataSet
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataSet from the database, based on optional 
    ''' filtering criteria, sorted. String values are matched with LIKE, other values with =.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing all the columns to order the results (comma seperated).
    ''' Each column name is followed optionally by ASC (default) or DESC. 
    ''' You can use the ordinal of the column name rather than the name iself,
    ''' for example: GetDataSetLikeSort("2 DESC, 1 DESC, [Primary Key] ASC", ...)
    ''' </param>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the query (SELECT)
    ''' statement (i.e. the WHERE clause).</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity

        ' Same filtering as GetDataSetLike, with the checked ORDER BY added after the WHERE.
        Try
            ' Create the necessary string and SqlParameter objects.
            Dim strSqlCmd As String
            Dim spParameter As SqlParameter

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Add all the filters fields (WHERE clause).
            Dim alFilters As New List(Of String)
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf (spParameter.Value) Is String Then
                    alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParameter.ParameterName)
                Else
                    alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParameter.ParameterName)
                End If
            Next

            ' If we have specified filters, add them to the string separated by "AND"s.
            If alFilters.Count > 0 Then strSqlCmd &= " WHERE " & Join(alFilters.ToArray, " AND ")
            ' The sort text is checked here, after every parameter name has already passed.
            strSqlCmd &= " ORDER BY " & CheckIdentityOrderBy(strOrderBy)


            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection)
                sqlComm.CommandTimeout = 30
                ' Fill all the SELECT parameters to filter the SELECT query.
                sqlComm.Parameters.AddRange(aspParams)

                ' Fill the DataSet with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataSet.
                    Dim dsDataSet As New clsDsIdentity
                    sdaAdapter.Fill(dsDataSet, "Identity")

                    ' Return the DataSet.
                    Return dsDataSet
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataSet from the database, filtered on the primary key. 
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="strfldIdentityTable">The primary key value to filter on.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal strfldIdentityTable As String) As clsDsIdentity

        ' Equality on fldIdentityTable. No match gives an empty typed set rather than Nothing.
        Try
            ' Create the necessary string.
            Dim strSqlCmd As String

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"

            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection)
                sqlComm.CommandTimeout = 30
                ' AddWithValue infers NVarChar from the String. A Nothing strfldIdentityTable
                ' leaves the parameter without a value, so the server rejects the query as
                ' missing @fldIdentityTable and the error arrives wrapped.
                sqlComm.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

                ' Fill the DataSet with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataSet.
                    Dim dsDataSet As New clsDsIdentity
                    sdaAdapter.Fill(dsDataSet, "Identity")

                    ' Return the DataSet.
                    Return dsDataSet
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from " & _
              "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataSet from the database, filtered on the primary key, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">The columns to order the results by (comma seperated).</param>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="strfldIdentityTable">The primary key value to filter on.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldIdentityTable As String) As clsDsIdentity

        ' Filters on fldIdentityTable, then sorts. The ORDER BY is checked while the string is
        ' built, before the command exists.
        Try
            ' Create the necessary string.
            Dim strSqlCmd As String

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable ORDER BY " & CheckIdentityOrderBy(strOrderBy)

            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection)
                sqlComm.CommandTimeout = 30
                sqlComm.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

                ' Fill the DataSet with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataSet.
                    Dim dsDataSet As New clsDsIdentity
                    sdaAdapter.Fill(dsDataSet, "Identity")

                    ' Return the DataSet.
                    Return dsDataSet
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from " & _
              "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataSet from the database, filtered on the primary key. 
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="strfldIdentityTable">The primary key value to filter on.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal strfldIdentityTable As String) As clsDsIdentity

        ' Equality on fldIdentityTable, with the rows returned as a full data set. An unknown
        ' key gives an empty set, not Nothing.
        Try
            ' Create the necessary string.
            Dim strSqlCmd As String

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"

            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection)
                sqlComm.CommandTimeout = 30
                sqlComm.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

                ' Fill the DataSet with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataSet.
                    Dim dsDataSet As New clsDsIdentity
                    sdaAdapter.Fill(dsDataSet, "Identity")

                    ' Return the DataSet.
                    Return dsDataSet
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetRecord: Error retrieving data from " & _
              "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataSet from the database. 
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the query (SELECT)
    ''' statement (i.e. the WHERE clause).</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity

        ' Equality filters as in GetDataSet with parameters. Nothing here limits the result to
        ' one row, so every match comes back.
        Try
            ' Create the necessary string and SqlParameter objects.
            Dim strSqlCmd As String
            Dim spParameter As SqlParameter

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Add all the filters fields (WHERE clause).
            Dim alFilters As New List(Of String)
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParameter.ParameterName)
            Next

            ' If we have specified filters, add them to the string separated by "AND"s.
            If alFilters.Count > 0 Then strSqlCmd &= " WHERE " & Join(alFilters.ToArray, " AND ")


            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection)
                sqlComm.CommandTimeout = 30
                ' Fill all the SELECT parameters to filter the SELECT query.
                sqlComm.Parameters.AddRange(aspParams)

                ' Fill the DataSet with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataSet.
                    Dim dsDataSet As New clsDsIdentity
                    sdaAdapter.Fill(dsDataSet, "Identity")

                    ' Return the DataSet.
                    Return dsDataSet
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetRecord: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataSet from the database. 
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the query (SELECT)
    ''' statement (i.e. the WHERE clause). String values are filtered with LIKE,
    ''' the other fields are filtered like normal, using the = operator.</param>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity

        ' String values use LIKE. A pattern can match many rows, and all of them are returned
        ' in the set.
        Try
            ' Create the necessary string and SqlParameter objects.
            Dim strSqlCmd As String
            Dim spParameter As SqlParameter

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Add all the filters fields (WHERE clause).
            Dim alFilters As New List(Of String)
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf (spParameter.Value) Is String Then
                    alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParameter.ParameterName)
                Else
                    alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParameter.ParameterName)
                End If
            Next

            ' If we have specified filters, add them to the string separated by "AND"s.
            If alFilters.Count > 0 Then strSqlCmd &= " WHERE " & Join(alFilters.ToArray, " AND ")


            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection)
                sqlComm.CommandTimeout = 30
                ' Fill all the SELECT parameters to filter the SELECT query.
                sqlComm.Parameters.AddRange(aspParams)

                ' Fill the DataSet with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataSet.
                    Dim dsDataSet As New clsDsIdentity
                    sdaAdapter.Fill(dsDataSet, "Identity")

                    ' Return the DataSet.
                    Return dsDataSet
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetRecord: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataRow GetRow..."

    ''' <summary>
    ''' Gets the first strongly-typed ADO.NET DataRow of the table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="stTransaction">SqlTransaction to run the query in.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbIdentity.clsDrIdentity
        ' Stays Nothing when no row arrives, which is how callers learn of a miss.
        Dim drDataRow As clsDbIdentity.clsDrIdentity = Nothing

        ' Keeps whichever row the server sends first. Without ORDER BY, SQL does not fix which
        ' row that is when the table holds more than one.
        Try
            ' Create the necessary string.
            Dim strSqlCmd As String

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Create a new Command object.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection, stTransaction)
                ' stTransaction may be Nothing. When scConnection has a pending transaction,
                ' SqlClient requires the command to carry it, otherwise execution throws
                ' InvalidOperationException, which is wrapped below.
                sqlComm.CommandTimeout = 30

                ' Fill the DataTable with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Rows load straight into the typed table, so Fill needs no table name
                    ' here.
                    Using dtDataTable As New clsDbIdentity.clsDtIdentity()

                        ' Fill the DataTable.
                        sdaAdapter.Fill(dtDataTable)

                        ' If data exists, return it.
                        If dtDataTable.Rows.Count > 0 Then
                            ' The cast relies on clsDtIdentity producing clsDrIdentity rows.
                            ' Any other row type would raise InvalidCastException, which is
                            ' wrapped below.
                            drDataRow = CType(dtDataTable.Rows(0), clsDbIdentity.clsDrIdentity)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataRow: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try

        ' Return the retrieved DataRow. If no row matched the query, then Nothing 
        ' is returned by default.
        Return drDataRow
    End Function


    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataRow from the database, based on optional 
    ''' filtering criteria. Each column can be filtered by itself and not the others. 
    ''' The first matching row is returned.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="stTransaction">SqlTransaction to run the query in.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the query (SELECT)
    ''' statement (i.e. the WHERE clause).</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDbIdentity.clsDrIdentity
        Dim drDataRow As clsDbIdentity.clsDrIdentity = Nothing

        ' Equality filters as in GetDataSet with parameters. Only the first returned row is
        ' kept, and any further matches are dropped.
        Try
            ' Create the necessary string and SqlParameter objects.
            Dim strSqlCmd As String
            Dim spParameter As SqlParameter

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Add all the filters fields (WHERE clause).
            Dim alFilters As New List(Of String)
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParameter.ParameterName)
            Next

            ' If we have specified filters, add them to the string separated by "AND"s.
            If alFilters.Count > 0 Then strSqlCmd &= " WHERE " & Join(alFilters.ToArray, " AND ")


            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection, stTransaction)
                ' The command joins stTransaction, so rows that this transaction changed but
                ' has not yet committed are visible to the read.
                sqlComm.CommandTimeout = 30
                ' Fill all the SELECT parameters to filter the SELECT query.
                sqlComm.Parameters.AddRange(aspParams)

                ' Fill the DataTable with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    Using dtDataTable As New clsDbIdentity.clsDtIdentity()

                        ' Fill the DataTable.
                        sdaAdapter.Fill(dtDataTable)

                        ' If data exists, return it.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = CType(dtDataTable.Rows(0), clsDbIdentity.clsDrIdentity)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataRow: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try

        ' Return the retrieved DataRow. If no row matched the query, then Nothing 
        ' is returned by default.
        Return drDataRow
    End Function

    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataRow from the database, based on optional 
    ''' filtering criteria. String values are matched with LIKE, other values with =. 
    ''' The first matching row is returned.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="stTransaction">SqlTransaction to run the query in.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the query (SELECT)
    ''' statement (i.e. the WHERE clause).</param>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDbIdentity.clsDrIdentity
        Dim drDataRow As clsDbIdentity.clsDrIdentity = Nothing

        ' Strings are matched with LIKE. When a pattern matches several rows, no order is
        ' given, so the server decides which row comes first.
        Try
            ' Create the necessary string and SqlParameter objects.
            Dim strSqlCmd As String
            Dim spParameter As SqlParameter

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Add all the filters fields (WHERE clause).
            Dim alFilters As New List(Of String)
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf (spParameter.Value) Is String Then
                    alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParameter.ParameterName)
                Else
                    alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParameter.ParameterName)
                End If
            Next

            ' If we have specified filters, add them to the string separated by "AND"s.
            If alFilters.Count > 0 Then strSqlCmd &= " WHERE " & Join(alFilters.ToArray, " AND ")


            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30
                ' Fill all the SELECT parameters to filter the SELECT query.
                sqlComm.Parameters.AddRange(aspParams)

                ' Fill the DataTable with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    Using dtDataTable As New clsDbIdentity.clsDtIdentity()

                        ' Fill the DataTable.
                        sdaAdapter.Fill(dtDataTable)

                        ' If data exists, return it.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = CType(dtDataTable.Rows(0), clsDbIdentity.clsDrIdentity)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataRow: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try

        ' Return the retrieved DataRow. If no row matched the query, then Nothing 
        ' is returned by default.
        Return drDataRow
    End Function

    ''' <summary>
    ''' Overloaded GetDataRow method - filters a ROW from the table on its primary key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="stTransaction">SqlTransaction to run the query in.</param>
    ''' <param name="strfldIdentityTable">The primary key value to filter on.</param>
    ''' <remarks>
    ''' GetDataRow intended for one row use only. DO NOT USE THIS FUNCTION TO RETURN MULTIPLE ROWS...
    ''' </remarks>
    ''' <returns>clsDrIdentity (row)</returns> 
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                       ByVal strfldIdentityTable As String) As clsDbIdentity.clsDrIdentity

        ' Returns Nothing for an unknown key, unlike the DataSet methods, which return an
        ' empty set.
        Dim drDataRow As clsDbIdentity.clsDrIdentity = Nothing
        Try
            Dim strSqlCmd As String

            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"

            Using sqlComm As New SqlCommand(strSqlCmd, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30
                ' A Nothing key leaves this parameter unsent, and the query fails at the
                ' server.
                sqlComm.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

                ' Fill the DataTable with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    Using dtDataTable As New clsDbIdentity.clsDtIdentity()

                        ' Fill the DataTable.
                        sdaAdapter.Fill(dtDataTable)

                        ' If data exists, return it.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = CType(dtDataTable.Rows(0), clsDbIdentity.clsDrIdentity)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataRow: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try

        Return drDataRow

    End Function

#End Region

#Region "DataTable GetTable..."

    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataTable with all records of the table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="stTransaction">SqlTransaction to run the query in.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbIdentity.clsDtIdentity

        ' Reads every row inside stTransaction. An empty Identity table gives an empty typed
        ' table, not Nothing.
        Try
            ' Create the necessary string.
            Dim strSqlCmd As String

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Create a new Command object.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' Fill the DataTable with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataTable.
                    Dim dtDataTable As New clsDbIdentity.clsDtIdentity()
                    sdaAdapter.Fill(dtDataTable)

                    ' Return the DataTable.
                    Return dtDataTable
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataTable: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataTable with all records of the table, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing all the columns to order the results (comma seperated).
    ''' Each column name is followed optionally by ASC (default) or DESC. 
    ''' You can use the ordinal of the column name rather than the name iself,
    ''' for example: GetDataTableSort("2 DESC, 1 DESC, [Primary Key] ASC", ...)
    ''' </param>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="stTransaction">SqlTransaction to run the query in.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbIdentity.clsDtIdentity

        ' A text rejected by CheckIdentityOrderBy is wrapped again by the Catch below, so the
        ' original message sits in both the outer text and InnerException.
        Try
            ' Create the necessary string.
            Dim strSqlCmd As String

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] ORDER BY " & CheckIdentityOrderBy(strOrderBy)

            ' Create a new Command object.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' Fill the DataTable with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataTable.
                    Dim dtDataTable As New clsDbIdentity.clsDtIdentity()
                    sdaAdapter.Fill(dtDataTable)

                    ' Return the DataTable.
                    Return dtDataTable
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataTable: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a strongly-typed ADO.NET DataTable from the database, based on optional 
    ''' filtering criteria. Each column can be filtered by itself and not the others. 
    ''' Filtering the PrimaryKey(s) returns a DataTable with 1 row.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to run the query on.</param>
    ''' <param name="stTransaction">SqlTransaction to run the query in.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the query (SELECT)
    ''' statement (i.e. the WHERE clause).</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDbIdentity.clsDtIdentity

        ' Equality filters inside stTransaction. No match gives an empty typed table, and with
        ' no parameters every row comes back.
        Try
            ' Create the necessary string and SqlParameter objects.
            Dim strSqlCmd As String
            Dim spParameter As SqlParameter

            ' Build according to the "default" query.
            strSqlCmd = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Add all the filters fields (WHERE clause).
            Dim alFilters As New List(Of String)
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                alFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParameter.ParameterName)
            Next

            ' If we have specified filters, add them to the string separated by "AND"s.
            If alFilters.Count > 0 Then strSqlCmd &= " WHERE " & Join(alFilters.ToArray, " AND ")


            ' Create a new Command object and fill the parameters.
            Using sqlComm As New SqlCommand(strSqlCmd, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30
                ' Fill all the SELECT parameters to filter the SELECT query.
                sqlComm.Parameters.AddRange(aspParams)

                ' Fill the DataTable with relevant data from the database.
                Using sdaAdapter As New SqlDataAdapter(sqlComm)
                    ' Fill the DataTable.
                    Dim dtDataTable As New clsDbIdentity.clsDtIdentity()
                    sdaAdapter.Fill(dtDataTable)

                    ' Return the DataTable.
                    Return dtDataTable
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Let thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbIdentity.GetDataTable: Error retrieving data from " & _
               "table ""Identity"": " & ex.Message, ex)
        End Try
    End Function


#End Region

End Class
