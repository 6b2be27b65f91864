Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryDetails

    ' *********************************************************************
    '  clsDbDeliveryDetails-Specific Methods
    ' *********************************************************************

    ' Columns that may be named in an ORDER BY clause.
    Private Shared ReadOnly astrOrderByColumns() As String = {"DeliveryID", "OrderID", "DeliveryPriority", "DeliveryInstructions", "Uploaded", "DeliveryDetailsID", "Updated"}

    ' *********************************************************************
    '  Checks that a sort order only names columns of the table, each optionally
    '  followed by ASC or DESC, and returns it unchanged.
    ' *********************************************************************
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Each comma-separated term is checked on its own, and one bad term rejects the whole sort
        ' order. For example, "OrderID DESC, [DeliveryID]" passes, but "OrderID DESC," fails
        ' because the empty term after the trailing comma has no words.
        Dim strTerm As String
        ' Nothing is turned into "", so it fails the check the same way an empty string does.
        ' Every Sort method therefore needs a non-empty sort order.
        For Each strTerm In If(strOrderBy, "").Split(","c)
            ' Spaces and tabs both separate words, and runs of them collapse, so "Updated   desc"
            ' splits into exactly two words.
            Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A term is either one column name, or a column name followed by ASC or DESC in any
            ' letter case. Three or more words, such as "OrderID DESC NULLS", fail.
            Dim blnValid As Boolean = astrWords.Length = 1 OrElse _
                (astrWords.Length = 2 AndAlso (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                                               String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If blnValid Then
                ' Square brackets are stripped only for this comparison, so "[Uploaded]" and
                ' "uploaded" both match. A column absent from astrOrderByColumns cannot be sorted
                ' on, so that list has to follow the columns named in the SELECT statements.
                blnValid = Array.Exists(astrOrderByColumns, Function(strColumn As String) String.Equals(strColumn, astrWords(0).Trim("["c, "]"c), StringComparison.OrdinalIgnoreCase))
            End If
            If Not blnValid Then
                ' This is raised while the SQL text is still being built, so no command is created
                ' for a rejected sort order. The callers catch it and wrap it again in the
                ' retrieval message.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The text is returned exactly as given, so the caller's casing, brackets and spacing go
        ' into the ORDER BY clause unchanged.
        Return strOrderBy
    End Function

    ' *********************************************************************
    '  Basic GetDataRowLike Method - intended to provide a predefined, named querying method 
    '  that will return a data row (clsRalbetoDrDeliveryDetails), the adapter and parameters will be
    '  consistent with the named method.
    ' 
    ' Parameters:
    '  y. SqlClient.SqlParameters as necessary for selecting data (strongly typed)
    ' 
    ' *********************************************************************
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrDeliveryDetails

        ' Stays Nothing when no row matches, and Nothing is what the caller then receives.
        Dim drUpdate As clsRalbetoDrDeliveryDetails = Nothing
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            ' E.g. "@DeliveryID, ..."
            Dim strSQL As String
            ' The parameter name without its "@" becomes the column name, so each parameter must
            ' be named after a column of DeliveryDetails. For example, "@OrderID" with an Integer
            ' value gives "[OrderID] = @OrderID". Trim removes "@" from both ends of the name.
            Dim aryFields As New List(Of String)
            Dim spCheck As SqlParameter
            strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            For Each spCheck In aspParams
                ' Do some bounds checking - Should start with @
                If spCheck.ParameterName.StartsWith("@") = False Then
                    ' The same name serves as both the column and the placeholder. Without the
                    ' leading "@", the right-hand side of the condition would read as a column
                    ' name instead of the parameter.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCheck.ParameterName)
                End If
                ' String members use 'LIKE'; other types use '='
                If TypeOf spCheck.Value Is String Then
                    ' Any String value, including an empty one, switches the test to LIKE, so "%"
                    ' and "_" in it act as wildcards. For example, "@DeliveryInstructions" =
                    ' "Gate%" matches every row whose instructions start with "Gate".
                    aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCheck.ParameterName)
                Else
                    aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCheck.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause and every row of the table is read.
            ' Conditions are joined with AND, so a row must meet all of them.
            If aryFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryFields.ToArray, " AND ")
            End If

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. A query running longer fails with a SqlException,
                ' which the handler below wraps in an ApplicationException.
                myCommand.CommandTimeout = 15
                ' A SqlParameter can belong to only one parameter collection at a time. Passing
                ' one that is already attached to another command makes this throw, so callers
                ' should build fresh parameters for each call.
                myCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(myCommand)
                    Using dtTable As New clsRalbetoDtDeliveryDetails()
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. A connection that was already open is left open.
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first row is returned. With several matches and no ORDER
                            ' BY, which row comes first is up to the server.
                            drUpdate = DirectCast(dtTable.Rows(0), clsRalbetoDrDeliveryDetails)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not turned into an ApplicationException
            ' by the general handler below.
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

        ' Return data if we get here.
        Return drUpdate

    End Function

    ' *********************************************************************
    '  Basic GetDataRow Method - intended to provide a predefined, named querying method 
    '  that will return a data row, the adapter and parameters will be
    '  consistent with the named method.
    ' 
    ' Parameters:
    '  intDeliveryID ID of the data row. (Part of the primary key.)
    '  intOrderID ID of the data row. (Part of the primary key.)
    ' 
    ' *********************************************************************
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal intDeliveryID As Integer, _
                                      ByVal intOrderID As Integer) As clsRalbetoDrDeliveryDetails

        ' Both key columns must match; there is no partial-key lookup here.
        Dim drUpdate As clsRalbetoDrDeliveryDetails = Nothing
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer arguments, so both keys are
                ' sent as int.
                myCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                myCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                Using daAdapter As New SqlDataAdapter(myCommand)
                    Using dtTable As New clsRalbetoDtDeliveryDetails()
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drUpdate = DirectCast(dtTable.Rows(0), clsRalbetoDrDeliveryDetails)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

        ' Return data if we get here.
        Return drUpdate

    End Function

    ' *********************************************************************
    ' Basic GetDataTable Method - intended to provide a predefined, named querying method 
    ' that will return the entire table of data (clsRalbetoDtDeliveryDetails), 
    ' the adapter
    ' and parameters will be consistent with the named method.
    ' *********************************************************************
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtDeliveryDetails
        ' Reads the whole table with no filter. On an empty table an empty typed table is
        ' returned, not Nothing.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(myCommand)
                    ' Command built; dispense with the data table and we're ready!
                    Dim dtTable As New clsRalbetoDtDeliveryDetails()
                    daAdapter.Fill(dtTable)
                    ' Returning inside the Using blocks disposes the adapter and the command but
                    ' not the table. Unlike the table in GetDataRowLike, this one is handed to the
                    ' caller, who owns it from here on.
                    Return dtTable
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Function

    ' *********************************************************************
    ' Basic GetDataTableSort Method - intended to provide a predefined, named querying method 
    ' that will return the entire table of data (clsRalbetoDtDeliveryDetails) sorted in the order specified by 
    ' strOrderBy.  The adapter and parameters will be consistent with the named method.
    ' *********************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtDeliveryDetails
        ' CheckOrderBy runs while the SQL text is built, so an empty or invalid sort order throws
        ' before the command is created.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(myCommand)
                    ' Command built; dispense with the data table and we're ready!
                    Dim dtTable As New clsRalbetoDtDeliveryDetails()
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Function

    ' *********************************************************************
    ' Basic GetDataTable Method - intended to provide a predefined, named querying method 
    ' that will return a subset of the table (intended to return one row, or even an empty set)
    ' 
    ' Parameters:
    ' y. SqlClient.SqlParameters as necessary for selecting data (strongly typed)
    ' *********************************************************************
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeliveryDetails
        ' Unlike the Like methods, every parameter here is compared with "=", strings included, so
        ' "%" and "_" in a string value are matched literally.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            ' E.g. "@DeliveryID, ..."
            Dim strSQL As String
            Dim aryFields As New List(Of String)
            Dim spCheck As SqlParameter
            strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            For Each spCheck In aspParams
                ' Do some bounds checking - Should start with @
                If spCheck.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCheck.ParameterName)
                End If
                ' As in GetDataRowLike, the name after "@" must be a column of DeliveryDetails.
                aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCheck.ParameterName)
            Next
            If aryFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryFields.ToArray, " AND ")
            End If

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(myCommand)
                    Dim dtTable As New clsRalbetoDtDeliveryDetails()
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try
    End Function

    ' *********************************************************************
    ' Basic GetDataTable Method - intended to provide a predefined, named querying method 
    ' that will return a subset of the table (intended to return one row, or even an empty set)
    ' 
    ' Parameters:
    '  strOrderBy for sorting the resulting DataTable
    ' y. SqlClient.SqlParameters as necessary for selecting data (strongly typed)
    ' *********************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeliveryDetails
        ' Same "=" filter as GetDataTable with parameters, followed by a checked sort order.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            ' E.g. "@DeliveryID, ..."
            Dim strSQL As String
            Dim aryFields As New List(Of String)
            Dim spCheck As SqlParameter
            strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            For Each spCheck In aspParams
                ' Do some bounds checking - Should start with @
                If spCheck.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCheck.ParameterName)
                End If
                aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCheck.ParameterName)
            Next
            If aryFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryFields.ToArray, " AND ")
            End If
            ' ORDER BY has to come after the optional WHERE clause, which is why it is appended
            ' last. With no parameters, the whole table is sorted.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)


            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                ' A parameter passed here cannot already belong to another command's collection.
                myCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(myCommand)
                    Dim dtTable As New clsRalbetoDtDeliveryDetails()
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try
    End Function

    ' *********************************************************************
    '  Basic GetDataTableLike Method - intended to provide a predefined, named querying method 
    '  that will return a subset of the table (intended to return one row, or even an empty set)
    '  The adapter and parameters will be consistent with the named method.
    ' 
    ' Parameters:
    '  y. SqlClient.SqlParameters as necessary for selecting data (strongly typed)
    ' *********************************************************************
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeliveryDetails


        ' Builds the same filter as GetDataRowLike, but returns every matching row instead of only
        ' the first.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            ' E.g. "@DeliveryID, ..."
            Dim strSQL As String
            Dim aryFields As New List(Of String)
            Dim spCheck As SqlParameter
            strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            For Each spCheck In aspParams
                ' Do some bounds checking - Should start with @
                If spCheck.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCheck.ParameterName)
                End If
                ' String members use 'LIKE'; other types use '='
                If TypeOf spCheck.Value Is String Then
                    aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCheck.ParameterName)
                Else
                    aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCheck.ParameterName)
                End If
            Next
            If aryFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryFields.ToArray, " AND ")
            End If

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(myCommand)
                    Dim dtTable As New clsRalbetoDtDeliveryDetails()
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try
    End Function

    ' *********************************************************************
    '  Basic GetDataTableLike Method - intended to provide a predefined, named querying method 
    '  that will return a subset of the table (intended to return one row, or even an empty set)
    '  The adapter and parameters will be consistent with the named method.
    ' 
    ' Parameters:
    '  strOrderBy for sorting the resulting DataTable
    '  y. SqlClient.SqlParameters as necessary for selecting data (strongly typed)
    ' *********************************************************************
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeliveryDetails


        ' Combines the LIKE filter of GetDataTableLike with a sort order checked by CheckOrderBy.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            ' E.g. "@DeliveryID, ..."
            Dim strSQL As String
            Dim aryFields As New List(Of String)
            Dim spCheck As SqlParameter
            strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            For Each spCheck In aspParams
                ' Do some bounds checking - Should start with @
                If spCheck.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCheck.ParameterName)
                End If
                ' String members use 'LIKE'; other use '='
                If TypeOf spCheck.Value Is String Then
                    aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCheck.ParameterName)
                Else
                    aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCheck.ParameterName)
                End If
            Next
            If aryFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryFields.ToArray, " AND ")
            End If
            ' This is appended after the WHERE clause so the statement stays valid whether or not
            ' any parameters were given.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)


            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(myCommand)
                    Dim dtTable As New clsRalbetoDtDeliveryDetails()
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try
    End Function

    ' *********************************************************************
    '  Richer GetDataTable Methods - for returning subsets of the primary key
    ' Basic GetDataTable Method - intended to provide a predefined, named querying method 
    ' that will return a portion of the table data based upon the primary key
    ' (or portion thereof.)  The adapter and parameters will be consistent with
    ' the named method.
    ' 
    ' Parameters:
    '  intDeliveryID ID of the data row. (Part of the primary key.)
    '  intOrderID ID of the data row. (Part of the primary key.)
    ' 
    ' Note that even though this is being used to return multiple rows, the result set is based upon 
    ' a primary key, so there will be 0 or 1 row returned.
    ' *********************************************************************
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal intDeliveryID As Integer, _
                                      ByVal intOrderID As Integer) As clsRalbetoDtDeliveryDetails

        ' No parameter names are taken from the caller here; only the two key values are supplied.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                myCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                Using daAdapter As New SqlDataAdapter(myCommand)
                    Dim dtTable As New clsRalbetoDtDeliveryDetails()
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Function

    ' *********************************************************************
    ' Basic GetDataTableSort Method - intended to provide a predefined, named querying method 
    ' that will return a portion of the table data based upon the primary key
    ' (or portion thereof.)  The adapter and parameters will be consistent with
    ' the named method.
    ' 
    ' Parameters:
    '  strOrderBy for sorting the resulting DataTable
    '  intDeliveryID ID of the data row. (Part of the primary key.)
    '  intOrderID ID of the data row. (Part of the primary key.)
    ' 
    ' Note that even though this is being used to return multiple rows, the result set is based upon 
    ' a primary key, so there will be 0 or 1 row returned.
    ' *********************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                      ByVal intDeliveryID As Integer, _
                                      ByVal intOrderID As Integer) As clsRalbetoDtDeliveryDetails

        ' The sort order is still required and checked, so an empty one throws even for a key
        ' lookup.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID ORDER BY " & CheckOrderBy(strOrderBy)

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                myCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                Using daAdapter As New SqlDataAdapter(myCommand)
                    Dim dtTable As New clsRalbetoDtDeliveryDetails()
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Function

    ' *********************************************************************
    ' Basic GetDataSet Method - intended to provide a predefined, named querying method 
    ' that will return the entire table of data (clsRalbetoDsDeliveryDetails) 
    Friend Shared Function GetDataSet(scConnection As SqlConnection) As clsRalbetoDsDeliveryDetails
        ' Reads the whole table into a new typed data set, which the caller owns once it is
        ' returned.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(myCommand)
                    ' Command built; dispense with the data table and we're ready!
                    Dim dsTemp As New clsRalbetoDsDeliveryDetails()
                    ' Rows go into the data set's table named "DeliveryDetails". If no table of
                    ' that name existed, Fill would add a new untyped one, so this name must match
                    ' the table in clsRalbetoDsDeliveryDetails.
                    daAdapter.Fill(dsTemp, "DeliveryDetails")
                    Return dsTemp
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Function

    ' *********************************************************************
    ' Basic GetDataSetSort Method - intended to provide a predefined, named querying method 
    ' that will return the entire table of data sorted in the order specified by strOrderBy 
    ' (clsRalbetoDsDeliveryDetails)
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, scConnection As SqlConnection) As clsRalbetoDsDeliveryDetails
        ' CheckOrderBy runs before the command is created, so a rejected sort order never reaches
        ' the connection.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(myCommand)
                    ' Command built; dispense with the data table and we're ready!
                    Dim dsTemp As New clsRalbetoDsDeliveryDetails()
                    ' The same table name as in GetDataSet, so sorted rows land in the typed table
                    ' in the server's order.
                    daAdapter.Fill(dsTemp, "DeliveryDetails")
                    Return dsTemp
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Function

    ' *********************************************************************
    ' Basic GetDataSet Method - intended to provide a predefined, named querying method 
    ' that will return a subset of the table (intended to return one row, or even an empty set)  (clsRalbetoDsDeliveryDetails)
    ' 
    ' Parameters:
    ' y. SqlClient.SqlParameters as necessary for selecting data (strongly typed)
    ' *********************************************************************
    Friend Shared Function GetDataSet(scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails

        ' Every parameter is compared with "=", strings included. With no parameters, the whole
        ' table is read.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            Dim strSQL As String
            Dim aryFields As New List(Of String)
            Dim spCheck As SqlParameter
            strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            For Each spCheck In aspParams
                ' Do some bounds checking - Should start with @
                If spCheck.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCheck.ParameterName)
                End If
                ' The name after "@" is used as the column name, so it must match a column of
                ' DeliveryDetails.
                aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCheck.ParameterName)
            Next
            If aryFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryFields.ToArray, " AND ")
            End If

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                ' The parameters become part of this command's collection, so they cannot already
                ' belong to another command.
                myCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    Dim dsTemp As New clsRalbetoDsDeliveryDetails()
                    daAdapter.Fill(dsTemp, "DeliveryDetails")
                    Return dsTemp
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Function

    ' *********************************************************************
    '  Basic GetDataSetSort Method - intended to provide a predefined, named querying method 
    ' that will return a subset of the table (intended to return one row, or even an empty set)
    ' 
    ' Parameters:
    '  strOrderBy for sorting the resulting DataTable
    ' y. SqlClient.SqlParameters as necessary for selecting data (strongly typed)
    ' *********************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails

        ' The "=" filter of GetDataSet with parameters, followed by a sort order checked by
        ' CheckOrderBy.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            Dim strSQL As String
            Dim aryFields As New List(Of String)
            Dim spCheck As SqlParameter
            strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            For Each spCheck In aspParams
                ' Do some bounds checking - Should start with @
                If spCheck.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCheck.ParameterName)
                End If
                aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCheck.ParameterName)
            Next
            If aryFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryFields.ToArray, " AND ")
            End If
            ' This goes after the optional WHERE clause, and an empty sort order throws here.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    Dim dsTemp As New clsRalbetoDsDeliveryDetails()
                    daAdapter.Fill(dsTemp, "DeliveryDetails")
                    Return dsTemp
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Function

    ' *********************************************************************
    ' Basic GetDataSetLike Method - intended to provide a predefined, named querying method 
    ' that will return a subset of the table (intended to return one row, or even an empty set)
    ' The adapter and parameters will be consistent with the named method.
    ' 
    ' Parameters:
    '  y. SqlClient.SqlParameters as necessary for selecting data (strongly typed)
    ' *********************************************************************
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails

        ' String values use LIKE and everything else uses "=", as in GetDataTableLike, but the
        ' rows go into a typed data set.
        Try
            ' Build the SQL statement.  Names start with an @ and end with the column name - these
            ' relate directly to the names of the parameters.
            Dim strSQL As String
            Dim aryFields As New List(Of String)
            Dim spCheck As SqlParameter
            strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            For Each spCheck In aspParams
                ' Do some bounds checking - Should start with @
                If spCheck.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCheck.ParameterName)
                End If
                ' String members use 'LIKE'; other types use '='
                If TypeOf spCheck.Value Is String Then
                    aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCheck.ParameterName)
                Else
                    aryFields.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCheck.ParameterName)
                End If
            Next
            If aryFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryFields.ToArray, " AND ")
            End If

            ' Use the supplied connection object
            Using myCommand As New SqlCommand(strSQL, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    Dim dsTemp As New clsRalbetoDsDeliveryDetails()
                    ' Filled into the table named "DeliveryDetails", like the other GetDataSet
                    ' methods.
                    daAdapter.Fill(dsTemp, "DeliveryDetails")
                    Return dsTemp
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' Some other error.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Function
End Class
