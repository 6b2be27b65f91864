' Reads rows of the ThisOrder table into typed data containers: data sets filled over a connection
' the method opens for itself, or a single row or a whole table read over a connection the caller
' passes in. Filters arrive as SqlParameter objects whose names, minus the leading '@', also serve
' as column names, so each parameter becomes one AND-joined condition. That condition uses '=',
' except in the Like variants, where string values use LIKE. Sort variants check the caller's
' ORDER BY text with ValidateOrderBy before OrderByTerm appends it, and every failure except a
' thread abort reaches the caller rewrapped as an ApplicationException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbThisOrder

#Region " Methods "

#Region " Get DataSet Methods "

    Friend Shared Function GetDataSetSort( _
       ByVal strOrderBy As String, _
       ByVal ParamArray aspParams As SqlParameter() _
        ) As clsRalbetoDsThisOrder
        ' Left unassigned here; the Return at the end is reached only after Fill succeeded,
        ' because every failure leaves through a Throw.
        Dim dsResult As clsRalbetoDsThisOrder

        ' SQL building, validation and the query all sit inside this Try, so even the
        ' parameter-name and sort checks below reach the caller wrapped in the outer
        ' ApplicationException.
        Try

            ' The same column list is repeated in every method of this class, so a change to the
            ' selected columns has to be repeated in each copy.
            Dim strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"


            ' Create the collection for the WHERE clause
            Dim asWhere As New List(Of String)


            ' Build the WHERE clause using the supplied parameters
            Dim spParam As SqlParameter
            ' Each name must start with '@'; Trim('@') then strips it from both ends to give the
            ' bracketed column name, so "@plucodes" becomes "[plucodes] = @plucodes". A name that
            ' matches no ThisOrder column passes this check and fails only when the server runs
            ' the query.
            For Each spParam In aspParams

                ' Validate the extended parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Add this key
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Include the WHERE clause if supplied
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Include the sort order
            ValidateOrderBy(strOrderBy)
            ' The sort text is validated after the WHERE clause is built but before any connection
            ' is opened, so a rejected sort string never reaches the database; a Nothing sort
            ' string skips the check and goes to OrderByTerm as it is.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The method owns this connection: it is opened from the shared connection string,
                ' and the Using disposes and closes it on both the normal and the error path, so
                ' the explicit Close below only matters on success.
                scConnection.Open()

                ' Create the command object
                Using cmdToExecute As New SqlCommand(strSql, scConnection)
                    ' Fifteen seconds per command, half the SqlCommand default of 30.
                    cmdToExecute.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are attached, so their names must
                    ' match the placeholders written into the WHERE clause. A SqlParameter can
                    ' belong to only one parameter collection at a time, so the same instances
                    ' cannot be passed to a second call.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' The adapter only runs the SELECT; nothing in this class writes back through
                    ' it.
                    Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                        ' Fill the data set
                        dsResult = New clsRalbetoDsThisOrder
                        ' Fill loads the result into the data set table named "ThisOrder", adding
                        ' that table if the data set lacks it; with no matching rows the data set
                        ' is still returned, its table empty.
                        sdaToFill.Fill(dsResult, "ThisOrder")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        ' ThreadAbortException is rethrown untouched, while every other exception, including the
        ' validation ones thrown above, reaches the caller as an ApplicationException carrying the
        ' original as InnerException.
        Return dsResult
    End Function

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsThisOrder
        Dim dsResult As clsRalbetoDsThisOrder

        Try

            Dim strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"


            ' Create the collection for the WHERE clause
            Dim asWhere As New List(Of String)


            ' Build the WHERE clause using the supplied parameters
            Dim spParam As SqlParameter
            For Each spParam In aspParams

                ' Validate the extended parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Add this key

                If TypeOf spParam.Value Is String Then
                    ' Only the runtime type of Value picks the operator: a String gets LIKE, and
                    ' '%', '_' and '[' inside it then act as pattern characters rather than
                    ' literal text.
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates and DBNull compare with '='; under SQL Server's default
                    ' ANSI_NULLS setting "= NULL" is never true, so a DBNull parameter matches no
                    ' rows rather than the NULL ones.
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Include the WHERE clause if supplied
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Open the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Opened for this call only and disposed by the Using, so no connection is left
                ' open if the query fails.
                scConnection.Open()

                ' Create the command object
                Using cmdToExecute As New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15
                    ' As in GetDataSetSort, these parameter objects join this command's collection
                    ' and cannot then be handed to another call.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                        ' Fill the data set
                        dsResult = New clsRalbetoDsThisOrder
                        sdaToFill.Fill(dsResult, "ThisOrder")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return dsResult
    End Function

    Friend Shared Function GetDataSetLikeSort( _
       ByVal strOrderBy As String, _
       ByVal ParamArray aspParams As SqlParameter() _
        ) As clsRalbetoDsThisOrder
        Dim dsResult As clsRalbetoDsThisOrder

        Try

            Dim strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"


            ' Create the collection for the WHERE clause
            Dim asWhere As New List(Of String)


            ' Build the WHERE clause using the supplied parameters
            Dim spParam As SqlParameter
            For Each spParam In aspParams

                ' Validate the extended parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Add this key

                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Include the WHERE clause if supplied
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Include the sort order
            ValidateOrderBy(strOrderBy)
            ' The ORDER BY is appended after the WHERE clause, the position SQL requires, and the
            ' sort text is checked first so an invalid one fails before the connection opens.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create the command object
                Using cmdToExecute As New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15
                    ' The SQL text only names the parameters; their values travel separately with
                    ' the command and never become part of the text.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                        ' Fill the data set
                        dsResult = New clsRalbetoDsThisOrder
                        sdaToFill.Fill(dsResult, "ThisOrder")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        ' All three data-set methods give their failures the same "GetDataSet" prefix; the
        ' InnerException holds the original error.
        Return dsResult
    End Function

#End Region

#Region " Get Record Methods "

    ''' <summary>
    ''' Returns every ThisOrder row, in server order, in a new typed data set over a connection it
    ''' opens and disposes itself; nothing limits the result to one row.
    ''' </summary>
    Friend Shared Function GetRecord() As clsRalbetoDsThisOrder
        Dim dsResult As clsRalbetoDsThisOrder

        Try

            ' Define the SQL statement to execute
            Const strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            ' Open the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create the command object
                Using cmdToExecute As New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15
                    Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                        ' Fill the data set
                        dsResult = New clsRalbetoDsThisOrder
                        ' When the table has no rows, the returned data set holds an empty
                        ' ThisOrder table rather than being Nothing.
                        sdaToFill.Fill(dsResult, "ThisOrder")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetRecord: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return dsResult
    End Function

    ''' <summary>
    ''' Filters by equality on each parameter over a connection it opens itself, and returns all
    ''' matching rows, not just one; an empty ParamArray gives the same rows as the parameterless
    ''' GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsThisOrder
        Dim dsResult As clsRalbetoDsThisOrder

        Try

            ' A variable rather than a constant, as in the parameterless overload, because the
            ' WHERE clause is appended to it.
            Dim strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"


            ' Create the collection for the WHERE clause
            Dim asWhere As New List(Of String)


            ' Build the WHERE clause using the supplied parameters
            Dim spParam As SqlParameter
            ' Conditions are joined with AND in the order given, so "@wqty" set to 3 and "@thfqty"
            ' set to 1 select only rows where both columns hold those values.
            For Each spParam In aspParams

                ' Validate the extended parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Add this key
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Include the WHERE clause if supplied
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Open the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create the command object
                Using cmdToExecute As New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                        ' Fill the data set
                        dsResult = New clsRalbetoDsThisOrder
                        ' Every matching row is loaded, so several matches all appear in the
                        ' returned table.
                        sdaToFill.Fill(dsResult, "ThisOrder")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetRecord: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return dsResult
    End Function

    ''' <summary>
    ''' Same as GetRecord with parameters, except that String values are matched with LIKE; every
    ''' matching row is returned, with no ordering applied.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsThisOrder
        Dim dsResult As clsRalbetoDsThisOrder

        Try

            Dim strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"


            ' Create the collection for the WHERE clause
            Dim asWhere As New List(Of String)


            ' Build the WHERE clause using the supplied parameters
            Dim spParam As SqlParameter
            For Each spParam In aspParams

                ' Validate the extended parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Add this key

                If TypeOf spParam.Value Is String Then
                    ' The parameter name serves both as the placeholder and, trimmed, as the
                    ' column name, so the value itself never enters the SQL text.
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Include the WHERE clause if supplied
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Open the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create the command object
                Using cmdToExecute As New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                        ' Fill the data set
                        dsResult = New clsRalbetoDsThisOrder
                        sdaToFill.Fill(dsResult, "ThisOrder")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetRecord: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return dsResult
    End Function

#End Region

#Region " Get Single Row Methods "

#Region " Get One Row "

    ''' <summary>
    ''' Reads ThisOrder over a connection supplied by the caller and returns the first row the
    ''' server sends, or Nothing when the table is empty. The method neither opens nor closes the
    ''' connection: SqlDataAdapter.Fill opens a closed connection and closes it again afterwards,
    ''' and leaves an already open one open.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrThisOrder
        ' Starts as Nothing, so an empty result is returned as Nothing.
        Dim drResult As clsRalbetoDrThisOrder = Nothing

        Try

            ' Define the SQL statement to execute
            Const strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            ' Create the command object
            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 15
                Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                    ' Fill the data table
                    Using dtToFill As New clsRalbetoDtThisOrder
                        ' With no ORDER BY, SQL does not fix which row comes first when the table
                        ' holds several; only that first row is kept.
                        sdaToFill.Fill(dtToFill)
                        ' If we received a row then store the first row in the result placeholder
                        If dtToFill.Rows.Count > 0 Then drResult = CType(dtToFill.Rows(0), clsRalbetoDrThisOrder)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataRow: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return drResult
    End Function

    ''' <summary>
    ''' Adds an equality WHERE clause to the query on the caller's connection and returns the first
    ''' matching row, or Nothing when none match. When the parameters do not narrow the result to
    ''' one row, the row returned is whichever the server sends first.
    ''' </summary>
    Friend Shared Function GetDataRow( _
       ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams As SqlParameter() _
        ) As clsRalbetoDrThisOrder
        Dim drResult As clsRalbetoDrThisOrder = Nothing

        Try

            Dim strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"


            ' Create the collection for the WHERE clause
            Dim asWhere As New List(Of String)


            ' Build the WHERE clause using the supplied parameters
            Dim spParam As SqlParameter
            ' Same name check as the data-set methods; a rejection is thrown inside the Try and
            ' arrives wrapped with the GetDataRow prefix.
            For Each spParam In aspParams

                ' Validate the extended parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Add this key
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Include the WHERE clause if supplied
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Create the command object
            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 15
                ' The command gets no Transaction, so SqlClient rejects it if the caller's
                ' connection has a pending local transaction.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                    ' Fill the data table
                    Using dtToFill As New clsRalbetoDtThisOrder
                        ' Rows past the first are fetched too, then dropped along with the
                        ' temporary table.
                        sdaToFill.Fill(dtToFill)
                        ' If we received a row then store the first row in the result placeholder
                        If dtToFill.Rows.Count > 0 Then drResult = CType(dtToFill.Rows(0), clsRalbetoDrThisOrder)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataRow: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return drResult
    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrThisOrder
        Dim drResult As clsRalbetoDrThisOrder = Nothing

        Try

            Dim strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"


            ' Create the collection for the WHERE clause
            Dim asWhere As New List(Of String)


            ' Build the WHERE clause using the supplied parameters
            Dim spParam As SqlParameter
            For Each spParam In aspParams

                ' Validate the extended parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Add this key

                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Include the WHERE clause if supplied
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Create the command object
            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                    ' Fill the data table
                    Using dtToFill As New clsRalbetoDtThisOrder
                        sdaToFill.Fill(dtToFill)
                        ' If we received a row then store the first row in the result placeholder
                        If dtToFill.Rows.Count > 0 Then drResult = CType(dtToFill.Rows(0), clsRalbetoDrThisOrder)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataRow: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return drResult
    End Function

#End Region

#End Region

#Region " Get All Rows "

    ''' <summary>
    ''' Returns every ThisOrder row in a new typed table over the caller's connection, whose open or
    ''' closed state Fill leaves as it found it; an empty table gives an empty result rather than
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtThisOrder
        Dim dtResult As clsRalbetoDtThisOrder

        Try

            ' Define the SQL statement to execute
            Const strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            ' Create the command object
            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 15
                Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                    ' Fill the data table
                    dtResult = New clsRalbetoDtThisOrder
                    ' Result columns are matched to the typed table's columns by name.
                    sdaToFill.Fill(dtResult)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return dtResult
    End Function

    ''' <summary>
    ''' Returns every row sorted by strOrderBy over the caller's connection. The sort text is
    ''' checked before the SQL string is built, and the string cannot be a constant as in
    ''' GetDataTable because the ORDER BY term is added at run time.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
       ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection _
       ) As clsRalbetoDtThisOrder
        Dim dtResult As clsRalbetoDtThisOrder

        Try

            ' Include the sort order
            ValidateOrderBy(strOrderBy)

            ' Define the SQL statement to execute
            Dim strSql As String = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command object
            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 15
                Using sdaToFill As New SqlDataAdapter(cmdToExecute)
                    ' Fill the data table
                    dtResult = New clsRalbetoDtThisOrder
                    sdaToFill.Fill(dtResult)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Just rethrow the exception
            Throw
        Catch ex As Exception
            ' Pass the error on
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return dtResult
    End Function

#End Region

#Region " Utility Functions "

    ' Allows only column names, brackets, commas, periods and sort keywords in an ORDER BY clause
    Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
        ' Nothing skips the check, leaving its handling to OrderByTerm; any other string, empty
        ' included, must match SortListOrBlankPattern.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller runs this inside its own Try, so the caller receives this message
            ' wrapped in that method's ApplicationException.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
    End Sub

#End Region

#End Region

End Class
