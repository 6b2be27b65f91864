Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Collections.Generic
Partial Friend NotInheritable Class clsRalbetoDbPoDDevice

#Region " GET DataTable "

    '**********************************************************************
    ' Name:		GetDataTableSort
    ' Inputs:		String strOrderBy - used in ORDER BY clause
    '               SqlConnection scConnection
    '               SqlTransaction stTransaction
    '               Integer intDeviceID - DeviceID of the record to retrieve
    ' Outputs: 	return value - clsRalbetoDtPoDDevice DataTable
    ' Calls:	Nothing
    ' Purpose:	Execute SELECT statement for specified table of the RALBETO
    '           database, returning a clsRalbetoDtPoDDevice DataTable.
    ' 
    '**********************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal intDeviceID As Integer) As clsRalbetoDtPoDDevice

        ' Returns a typed table rather than a data set, holding the rows whose DeviceID equals
        ' intDeviceID. When none match, the table is empty; it is never Nothing. The caller owns
        ' the connection and the transaction, and neither is closed, committed or rolled back
        ' here.
        Try

            ' strOrderBy goes into the statement exactly as given, so it must be a valid ORDER BY
            ' list over these columns, such as "[DeviceName], [DeviceID] DESC".
            Dim sSQLstring As String

            ' Set SQL SELECT to retrieve a typed DataTable to the database
            sSQLstring = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice] " & _
    "WHERE [DeviceID] = @DeviceID " & _
    "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand(sSQLstring, scConnection, stTransaction)
                ' The timeout is in seconds, and 15 is half the ADO.NET default of 30. A slower
                ' query raises SqlException, which reaches the caller wrapped in
                ' ApplicationException.
                scCommand.CommandTimeout = 15

                ' AddWithValue takes the SQL type from the Integer argument, which gives int. The
                ' name must match @DeviceID in the statement text.
                scCommand.Parameters.AddWithValue( _
                        "@DeviceID", _
                        intDeviceID)

                ' Create an SqlDataAdapter to execute the SELECT command and fill the DataTable
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New clsRalbetoDtPoDDevice
                    ' Fill opens a closed connection and closes it again afterwards. When a
                    ' transaction is passed, the connection must already be open and must be the
                    ' one the transaction belongs to.
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            ' A thread abort is rethrown as it is, so it reaches the caller as
            ' ThreadAbortException and is not wrapped by the general catch below.
            Throw

        Catch ex As Exception

            ' Every other failure, SQL errors and timeouts included, becomes ApplicationException.
            ' The original exception is kept as InnerException and its message is appended after
            ' the fixed prefix.
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function
#End Region

#Region " GET DataSet "

    '**********************************************************************
    ' Name:		GetDataSet
    ' Inputs:		SqlConnection scConnection
    '               SqlTransaction stTransaction
    ' Outputs: 	Return value - typed DataSet containing retrieved data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, returning a typed DataSet containing the retrieved data.
    ' 
    '**********************************************************************
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) _
            As clsRalbetoDsPoDDevice

        ' Returns every row of PoDDevice, unfiltered and in no guaranteed order, because the
        ' statement has no ORDER BY. The caller's connection and transaction are used and left
        ' open.
        Try
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice]"

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand( _
                    sSQLstring, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Create an SqlDataAdapter to execute the SELECT command and fill the table
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsRalbetoDsPoDDevice
                    ' Rows go into the table named "PoDDevice". If the typed DataSet holds no
                    ' table of that name, Fill creates a new untyped one.
                    daAdapter.Fill(ds, "PoDDevice")
                    Return ds
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function


    '**********************************************************************
    ' Name:		GetDataSetSort
    ' Inputs:		String strOrderBy - used in ORDER BY clause
    '               SqlConnection scConnection
    '               SqlTransaction stTransaction
    ' Outputs: 	Return value - typed DataSet containing retrieved data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, returning a typed DataSet containing the retrieved data.
    ' 
    '**********************************************************************
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) _
            As clsRalbetoDsPoDDevice

        ' Returns every row of PoDDevice, ordered by strOrderBy, using the caller's connection and
        ' transaction.
        Try
            ' strOrderBy is appended as given and must be a valid ORDER BY list of these columns.
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice] " & _
    "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand( _
                    sSQLstring, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Create an SqlDataAdapter to execute the SELECT command and fill the table
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsRalbetoDsPoDDevice
                    daAdapter.Fill(ds, "PoDDevice")
                    Return ds
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function


    '**********************************************************************
    ' Name:		GetDataSet
    ' Inputs:		SqlConnection scConnection
    '               SqlTransaction stTransaction
    '               List<SqlParameter> aspParams
    ' Outputs: 	Return value - typed DataSet containing retrieved data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, returning a typed DataSet containing the retrieved data.
    '           Optional parameters can be passed in as a list of SqlParameter objects
    '           used to build the WHERE clause. To use optional parameters,
    '           there must be one parameter per column, each named identically to
    '           the column. Ellipsis (...) used in place of values for non-
    '           string parameters.
    ' Example:
    '               Dim dsPoDDevice As clsRalbetoDsPoDDevice
    '               dsPoDDevice = _
    '                   GetDataset( _
    '                   connection, _
    '                   transaction, _
    '                   New SqlParameter("@FirstName", strFirstName), _
    '                   New SqlParamater("@LastName", strLastName))
    ' 
    '**********************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsRalbetoDsPoDDevice

        ' Each parameter adds one equality test on the column named after it, and all tests are
        ' joined with AND. Passing no parameters returns the whole table.
        Try
            Dim alsWhere As New List(Of String)

            ' Initialize SQL SELECT to retrieve a DataSet to the database
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice]"

            ' Parse through parameters to add to WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This throw is inside the Try, so the general catch below wraps it again, and the
                ' caller sees the "Error retrieving data" message with this one as InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If

                ' Trim strips every '@' from both ends of the name, so "@DeviceName" becomes
                ' "[DeviceName] = @DeviceName". The name after the '@' must be a column of
                ' PoDDevice, or the command fails when it runs and the error comes out wrapped
                ' below.
                alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause and every row is returned. With several,
            ' all must match: "@DeviceID" and "@DeviceName" give "WHERE [DeviceID] = @DeviceID AND
            ' [DeviceName] = @DeviceName".
            If alsWhere.Count > 0 Then
                sSQLstring &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand( _
                    sSQLstring, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' The same parameter objects are moved into this command, and a SqlParameter can
                ' belong to only one collection at a time. Objects already added to another
                ' command throw ArgumentException here, so callers pass new objects on each call.
                scCommand.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapter to execute the SELECT command and fill the table
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsRalbetoDsPoDDevice
                    daAdapter.Fill(ds, "PoDDevice")
                    Return ds
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function


    '**********************************************************************
    ' Name:		GetDataSetSort
    ' Inputs:		String strOrderBy - used in ORDER BY clause
    '               SqlConnection scConnection
    '               SqlTransaction stTransaction
    '               List<SqlParameter> aspParams
    ' Outputs: 	Return value - typed DataSet containing retrieved data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, returning a typed DataSet containing the retrieved data.
    '           Optional parameters can be passed in as a list of SqlParameter objects
    '           used to build the WHERE clause. To use optional parameters,
    '           there must be one parameter per column, each named identically to
    '           the column. Ellipsis (...) used in place of values for non-
    '           string parameters.
    ' Example:
    '               Dim dsPoDDevice As clsRalbetoDsPoDDevice
    '               dsPoDDevice = _
    '                   GetDataSetSort( _
    '                   "LastName, FirstName", _
    '                   connection, _
    '                   transaction, _
    '                   New SqlParameter("@FirstName", strFirstName), _
    '                   New SqlParamater("@LastName", strLastName))
    ' 
    '**********************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsRalbetoDsPoDDevice

        ' Like the parameter overload of GetDataSet, with strOrderBy appended after the WHERE
        ' clause.
        Try
            Dim alsWhere As New List(Of String)

            ' Initialize SQL SELECT to retrieve a DataSet to the database
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice]"

            ' Parse through parameters to add to WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If

                alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
            Next
            ' The WHERE text has to be appended before the ORDER BY text, because SQL accepts the
            ' clauses only in that order.
            If alsWhere.Count > 0 Then
                sSQLstring &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            ' Add ORDER BY clause
            sSQLstring &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand( _
                    sSQLstring, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapter to execute the SELECT command and fill the table
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsRalbetoDsPoDDevice
                    daAdapter.Fill(ds, "PoDDevice")
                    Return ds
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function


    '**********************************************************************
    ' Name:		GetDataSetLike
    ' Inputs:		SqlConnection scConnection
    '               SqlTransaction stTransaction
    '               List<SqlParameter> aspParams
    ' Outputs: 	Return value - typed DataSet containing retrieved data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, returning a typed DataSet containing the retrieved data.
    '           Optional parameters can be passed in as a list of SqlParameter objects
    '           used to build the WHERE clause. To use optional parameters,
    '           there must be one parameter per column, each named identically to
    '           the column. Ellipsis (...) used in place of values for non-
    '           string parameters.
    ' Example:
    '               Dim dsPoDDevice As clsRalbetoDsPoDDevice
    '               dsPoDDevice = _
    '                   GetDataSetLike( _
    '                   connection, _
    '                   transaction, _
    '                   New SqlParameter("@FirstName", strFirstName), _
    '                   New SqlParamater("@LastName", strLastName))
    ' 
    '**********************************************************************
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsRalbetoDsPoDDevice

        ' Like the parameter overload of GetDataSet, except that a string value is matched with
        ' LIKE instead of "=".
        Try
            Dim alsWhere As New List(Of String)

            ' Initialize SQL SELECT to retrieve a DataSet to the database
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice]"

            ' Parse through parameters to add to WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If

                ' Only a value whose runtime type is String gets LIKE, so %, _ and [ ] in it act
                ' as wildcards: a DeviceName value of "Van%" selects names that start with "Van".
                ' Numbers, dates, DBNull and Nothing fail the test and take the "=" branch.
                If TypeOf (spParam.Value) Is String Then
                    alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If alsWhere.Count > 0 Then
                sSQLstring &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand( _
                    sSQLstring, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapter to execute the SELECT command and fill the table
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsRalbetoDsPoDDevice
                    daAdapter.Fill(ds, "PoDDevice")
                    Return ds
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function


    '**********************************************************************
    ' Name:		GetDataSetLikeSort
    ' Inputs:		String strOrderBy - Used for ORDER BY clause
    '               SqlConnection scConnection
    '               SqlTransaction stTransaction
    '               List<SqlParameter> aspParams
    ' Outputs: 	Return value - typed DataSet containing retrieved data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, returning a typed DataSet containing the retrieved data.
    '           Optional parameters can be passed in as a list of SqlParameter objects
    '           used to build the WHERE clause. To use optional parameters,
    '           there must be one parameter per column, each named identically to
    '           the column. Ellipsis (...) used in place of values for non-
    '           string parameters.
    ' Example:
    '               Dim dsPoDDevice As clsRalbetoDsPoDDevice
    '               dsPoDDevice = _
    '                   GetDataSetLikeSort( _
    '                   "LastName, FirstName", _
    '                   connection, _
    '                   transaction, _
    '                   New SqlParameter("@FirstName", strFirstName), _
    '                   New SqlParamater("@LastName", strLastName))
    ' 
    '**********************************************************************
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsRalbetoDsPoDDevice

        ' Like GetDataSetLike, with strOrderBy appended after the WHERE clause. The same ORDER BY
        ' rules as GetDataSetSort apply.
        Try
            Dim alsWhere As New List(Of String)

            ' Initialize SQL SELECT to retrieve a DataSet to the database
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice]"

            ' Parse through parameters to add to WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If

                ' As in GetDataSetLike, a String value gives LIKE with its wildcards, and every
                ' other value, DBNull and Nothing included, gives "=".
                If TypeOf (spParam.Value) Is String Then
                    alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE text has to be appended before the ORDER BY below, because SQL accepts the
            ' clauses only in that order.
            If alsWhere.Count > 0 Then
                sSQLstring &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            ' Add ORDER BY clause
            sSQLstring &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand( _
                    sSQLstring, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapter to execute the SELECT command and fill the table
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsRalbetoDsPoDDevice
                    daAdapter.Fill(ds, "PoDDevice")
                    Return ds
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function


    '**********************************************************************
    ' Name:		GetDataSet
    ' Inputs:		SqlConnection scConnection
    '               SqlTransaction stTransaction
    '               Integer intDeviceID - DeviceID of the record to retrieve
    ' Outputs: 	Return value - typed DataSet containing retrieved data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, returning a typed DataSet containing the record
    '           with the specified DeviceID.
    ' Example:
    '               Dim dsPoDDevice As clsRalbetoDsPoDDevice
    '               dsPoDDevice = _
    '                   GetDataset( _
    '                   connection, _
    '                   transaction, _
    '                   intDeviceID)
    ' 
    '**********************************************************************
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intDeviceID As Integer) _
            As clsRalbetoDsPoDDevice
        ' Returns the rows whose DeviceID equals intDeviceID, in a typed DataSet. When none match,
        ' the DataSet is empty rather than Nothing.
        Try

            Dim sSQLstring As String

            ' Set SQL SELECT to retrieve a typed DataTable to the database
            sSQLstring = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice] " & _
    "WHERE [DeviceID] = @DeviceID"

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand( _
                    sSQLstring, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' AddWithValue takes the SQL type from the Integer argument, which gives int. The
                ' name must match @DeviceID in the statement text.
                scCommand.Parameters.AddWithValue( _
                        "@DeviceID", _
                        intDeviceID)

                ' Create an SqlDataAdapter to execute the SELECT command and fill the table
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDDevice
                    daAdapter.Fill(dsDataSet, "PoDDevice")
                    Return dsDataSet
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function


    '**********************************************************************
    ' Name:		GetRecord
    ' Inputs:		SqlConnection scConnection
    '               SqlTransaction stTransaction
    '               Integer intDeviceID - DeviceID of the record to retrieve
    ' Outputs: 	Return value - typed DataSet containing retrieved data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, returning a typed DataSet containing the record
    '           with the specified DeviceID.
    ' Example:
    '               Dim dsPoDDevice As clsRalbetoDsPoDDevice
    '               dsPoDDevice = _
    '                   GetRecord( _
    '                   connection, _
    '                   transaction, _
    '                   intDeviceID)
    ' 
    '**********************************************************************
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intDeviceID As Integer) _
            As clsRalbetoDsPoDDevice
        ' Runs the same query as the intDeviceID overload of GetDataSet and returns a DataSet,
        ' which is empty when no row matches.
        Try

            Dim sSQLstring As String

            ' Set SQL SELECT to retrieve a typed DataTable to the database
            sSQLstring = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice] " & _
    "WHERE [DeviceID] = @DeviceID"

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand( _
                    sSQLstring, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' AddWithValue takes the SQL type from the Integer argument, which gives int. The
                ' name must match @DeviceID in the statement text.
                scCommand.Parameters.AddWithValue( _
                        "@DeviceID", _
                        intDeviceID)

                ' Create an SqlDataAdapter to execute the SELECT command and fill the table
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDDevice
                    daAdapter.Fill(dsDataSet, "PoDDevice")
                    Return dsDataSet
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetRecord: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function


    '**********************************************************************
    ' Name:		GetRecord
    ' Inputs:		SqlConnection scConnection
    '               SqlTransaction stTransaction
    '               List<SqlParameter> aspParams
    ' Outputs: 	Return value - typed DataSet containing retrieved data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, returning a typed DataSet containing all matching records.
    '           Optional parameters can be passed in as a list of SqlParameter objects
    '           used to build the WHERE clause. To use optional parameters,
    '           there must be one parameter per column, each named identically to
    '           the column. Ellipsis (...) used in place of values for non-
    '           string parameters.
    ' Example:
    '               Dim dsPoDDevice As clsRalbetoDsPoDDevice
    '               dsPoDDevice = _
    '                   GetRecord( _
    '                   connection, _
    '                   transaction, _
    '                   New SqlParameter("@FirstName", strFirstName), _
    '                   New SqlParamater("@LastName", strLastName))
    ' 
    '**********************************************************************
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsRalbetoDsPoDDevice

        ' Runs the same filtering as the parameter overload of GetDataSet: one "=" test per
        ' parameter, joined with AND.
        Try
            Dim alsWhere As New List(Of String)

            ' Initialize SQL SELECT to retrieve a DataSet to the database
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice]"

            ' Parse through parameters to add to WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If

                alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
            Next
            If alsWhere.Count > 0 Then
                sSQLstring &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand( _
                    sSQLstring, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapter to execute the SELECT command and fill the table
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsRalbetoDsPoDDevice
                    daAdapter.Fill(ds, "PoDDevice")
                    Return ds
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetRecord: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function


    '**********************************************************************
    ' Name:		GetRecordLike
    ' Inputs:		SqlConnection scConnection
    '               SqlTransaction stTransaction
    '               List<SqlParameter> aspParams
    ' Outputs: 	Return value - typed DataSet containing retrieved data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, returning a typed DataSet containing all matching records.
    '           Optional parameters can be passed in as a list of SqlParameter objects
    '           used to build the WHERE clause. To use optional parameters,
    '           there must be one parameter per column, each named identically to
    '           the column. Ellipsis (...) used in place of values for non-
    '           string parameters.
    ' Example:
    '               Dim dsPoDDevice As clsRalbetoDsPoDDevice
    '               dsPoDDevice = _
    '                   GetRecordLike( _
    '                   connection, _
    '                   transaction, _
    '                   New SqlParameter("@FirstName", strFirstName), _
    '                   New SqlParamater("@LastName", strLastName))
    ' 
    '**********************************************************************
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsRalbetoDsPoDDevice

        ' Runs the same filtering as GetDataSetLike: LIKE for string values and "=" for the rest.
        Try
            Dim alsWhere As New List(Of String)

            ' Initialize SQL SELECT to retrieve a DataSet to the database
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice]"

            ' Parse through parameters to add to WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If

                ' As in GetDataSetLike, a String value gives LIKE with its wildcards, and any
                ' other value gives "=".
                If TypeOf (spParam.Value) Is String Then
                    alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If alsWhere.Count > 0 Then
                sSQLstring &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            ' Create a SqlCommand for SELECT, using the connection and transaction passed in
            Using scCommand As New SqlClient.SqlCommand( _
                    sSQLstring, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapter to execute the SELECT command and fill the table
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds As New clsRalbetoDsPoDDevice
                    daAdapter.Fill(ds, "PoDDevice")
                    Return ds
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.GetRecord: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Function


#End Region

#Region " FILL DataTable "

    '**********************************************************************
    ' Name:		Fill
    ' Inputs:		DataSet dsDataSet
    ' Outputs: 	dsDataSet - DataSet to be filled with data
    ' Calls:		Nothing
    ' Purpose:	Executes SELECT statement for specified table of the RALBETO
    '           database, filling the specified DataSet.
    ' 
    '**********************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)
        ' Opens its own connection, so the query runs outside any transaction the caller holds. It
        ' returns all rows in no guaranteed order, since there is no ORDER BY.
        Try
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
"FROM [PoDDevice]"

            ' Create and open a connection
            Using scConnection As New SqlClient.SqlConnection( _
                     Connection.RalbetoConnectionString)
                ' The connection is opened here. It is closed again below or by the End Using,
                ' even when Fill throws.
                scConnection.Open()

                ' Create a SqlCommand for SELECT
                Using scCommand As New SqlClient.SqlCommand( _
                        sSQLstring, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Create a SqlDataAdapter to execute the SELECT command and fill the table
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Fill adds rows to whatever dsDataSet already holds and does not clear it
                        ' first, so filling the same DataSet twice keeps the earlier rows.
                        daAdapter.Fill(dsDataSet, "PoDDevice")
                    End Using
                End Using

                ' End Using disposes the connection whatever happens. This Close only covers the
                ' path where no error occurred.
                scConnection.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Sub


    '**********************************************************************
    ' Name:		FillSort
    ' Inputs:		DataSet dsDataSet
    '           String strOrderBy - used in ORDER BY clause
    ' Outputs: 	dsDataSet - DataSet to be filled with data
    ' Calls:		Nothing
    ' Purpose:	Executes SELECT statement for specified table of the RALBETO
    '           database, filling the specified DataSet.
    ' 
    '**********************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
            ByVal strOrderBy As String)
        ' Like Fill, on its own connection, with the rows ordered by strOrderBy.
        Try
            ' strOrderBy is appended as given and must be a valid ORDER BY list of these columns.
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
"FROM [PoDDevice] " & _
    "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and open a connection
            Using scConnection As New SqlClient.SqlConnection( _
                     Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create a SqlCommand for SELECT
                Using scCommand As New SqlClient.SqlCommand( _
                        sSQLstring, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Create a SqlDataAdapter to execute the SELECT command and fill the table
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "PoDDevice")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Sub


    '**********************************************************************
    ' Name:		Fill
    ' Inputs:		DataSet dsDataSet
    '               List<SqlParameter> aspParams
    ' Outputs: 	dsDataSet - DataSet to be filled with data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, filling the specified DataSet.
    '           Optional parameters can be passed in as a list of SqlParameter objects
    '           used to build the WHERE clause. To use optional parameters,
    '           there must be one parameter per column, each named identically to
    '           the column. Elliptysis (...) used in place of values for non-
    '           string parameters.
    ' Example:
    '               Fill( _
    '                   dsDataSet, _
    '                   New SqlParameter("@FirstName", strFirstName), _
    '                   New SqlParamater("@LastName", strLastName))
    ' 
    '**********************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Like the parameter overload of GetDataSet, but on its own connection, outside any caller
        ' transaction, and appending to dsDataSet.
        Try
            Dim alsWhere As New List(Of String)

            ' Initialize SQL SELECT to retrieve a DataTable from the database
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice]"

            ' Parse through parameters to add to WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If

                alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
            Next
            If alsWhere.Count > 0 Then
                sSQLstring &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            ' Create and open a connection
            Using scConnection As New SqlClient.SqlConnection( _
                     Connection.RalbetoConnectionString)
                ' This connection is opened here, separate from any connection the caller holds,
                ' and End Using closes it even when Fill throws.
                scConnection.Open()

                ' Create a SqlCommand for SELECT
                Using scCommand As New SqlClient.SqlCommand( _
                        sSQLstring, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The parameter objects join this command's collection, so they must not
                    ' already belong to another command.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create a SqlDataAdapter to execute the SELECT command and fill the table
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The rows are appended to whatever dsDataSet already holds in its
                        ' "PoDDevice" table.
                        daAdapter.Fill(dsDataSet, "PoDDevice")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Sub


    '**********************************************************************
    ' Name:		FillSort
    ' Inputs:		DataSet dsDataSet
    '               String strOrderBy - used in ORDER BY clause
    '               List<SqlParameter> aspParams
    ' Outputs: 	dsDataSet - DataSet to be filled with data
    ' Calls:		Nothing
    ' Purpose:	Execute SELECT statement for the specified table of the RALBETO
    '           database, filling the specified DataSet.
    '           Optional parameters can be passed in as a list of SqlParameter objects
    '           used to build the WHERE clause. To use optional parameters,
    '           there must be one parameter per column, each named identically to
    '           the column. Elliptysis (...) used in place of values for non-
    '           string parameters.
    ' Example:
    '               FillSort( _
    '                   dsDataSet, _
    '                   "LastName, FirstName", _
    '                   New SqlParameter("@FirstName", strFirstName), _
    '                   New SqlParamater("@LastName", strLastName))
    ' 
    '**********************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Combines the parameter Fill with strOrderBy, which goes after the WHERE clause.
        Try
            Dim alsWhere As New List(Of String)

            ' Initialize SQL SELECT to retrieve a DataTable from the database
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice]"

            ' Parse through parameters to add to WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If

                alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
            Next
            ' The WHERE text has to be appended before the ORDER BY below, because SQL accepts the
            ' clauses only in that order.
            If alsWhere.Count > 0 Then
                sSQLstring &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            ' Add ORDER BY clause
            sSQLstring &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and open a connection
            Using scConnection As New SqlClient.SqlConnection( _
                     Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create a SqlCommand for SELECT
                Using scCommand As New SqlClient.SqlCommand( _
                        sSQLstring, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddRange(aspParams)

                    ' Create a SqlDataAdapter to execute the SELECT command and fill the table
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The rows are appended to whatever dsDataSet already holds in its
                        ' "PoDDevice" table.
                        daAdapter.Fill(dsDataSet, "PoDDevice")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Sub


    '**********************************************************************
    ' Name:		FillLike
    ' Inputs:		DataSet dsDataSet
    '               List<SqlParameter> aspParams
    ' Outputs: 	dsDataSet - DataSet to be filled with data
    ' Calls:		Nothing
    ' Purpose:	Executes SELECT statement for the specified table of the RALBETO
    '           database, filling the specified DataSet.
    '           Optional parameters can be passed in as a list of SqlParameter objects
    '           used to build the WHERE clause. To use optional parameters,
    '           there must be one parameter per column, each named identically to
    '           the column. Ellipsis (...) used in place of values for non-
    '           string parameters.
    ' Example:
    '               FillLike( _
    '                   dsDataSet, _
    '                   New SqlParameter("@FirstName", strFirstName), _
    '                   New SqlParamater("@LastName", strLastName))
    ' 
    '**********************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Like GetDataSetLike, but on its own connection, and the rows are added to dsDataSet.
        Try
            Dim alsWhere As New List(Of String)

            ' Initialize SQL SELECT to retrieve a DataTable from the database
            Dim sSQLstring As String = _
"SELECT " & _
        "[DeviceID], " & _
        "[DeviceName], " & _
        "[LastTimestampUTC], " & _
        "[LastLongitude], " & _
        "[LastLatitude] " & _
    "FROM [PoDDevice]"

            ' Parse through parameters to add to WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If

                ' As in GetDataSetLike, a String value gives LIKE with its wildcards, and any
                ' other value gives "=".
                If TypeOf (spParam.Value) Is String Then
                    alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If alsWhere.Count > 0 Then
                sSQLstring &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            ' Create and open a connection
            Using scConnection As New SqlClient.SqlConnection( _
                     Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create a SqlCommand for SELECT
                Using scCommand As New SqlClient.SqlCommand( _
                        sSQLstring, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The parameter objects join this command's collection, so they must not
                    ' already belong to another command.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create a SqlDataAdapter to execute the SELECT command and fill the table
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The rows are appended to whatever dsDataSet already holds in its
                        ' "PoDDevice" table.
                        daAdapter.Fill(dsDataSet, "PoDDevice")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New System.ApplicationException( _
                    "clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & _
                    ex.Message, ex)
        End Try
    End Sub


#End Region

End Class
