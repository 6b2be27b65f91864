' Reads rows of the GiftCard table into a typed clsDsGiftCard dataset, a clsDtGiftCard table or a
' single clsDrGiftCard row, selecting the same seven columns in every query. Methods without a
' connection argument open their own connection from Connection.PcsConnectionString and dispose it
' before returning. Methods that take scConnection run on the caller's connection and leave its
' lifetime to the caller. The ParamArray overloads turn each SqlParameter into one WHERE condition
' joined by AND, and the Sort variants append an ORDER BY only after CheckOrderBy accepts it.
' Every Get method rethrows ThreadAbortException unchanged and wraps any other failure in an
' ApplicationException with a fixed prefix and the original as InnerException.
Partial Friend NotInheritable Class clsDbGiftCard

    ''' <summary>
    ''' Returns a populated dataset of all columns of the row with the given key.
    ''' </summary>
    ''' <param name="intGiftCardID">GiftCardID - Primary Key</param>
    ''' <returns>clsDsGiftCard with retrieved data</returns>
    Friend Shared Function GetDataSet(ByVal intGiftCardID As Integer) As clsDsGiftCard
        Try
            ' The key goes in as the @GiftCardID parameter rather than being concatenated, so the
            ' SQL text is identical for every ID.
            Dim strSql As String = _
                "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard] " & _
                "WHERE [GiftCardID] = @GiftCardID"
            ' A new connection is made per call, and the Using block disposes it even when Open,
            ' the query or Fill throws, so no connection outlives this method.
            Using conLocalConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open connection
                conLocalConnection.Open()

                'get records and fill data table
                Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, conLocalConnection)
                    ' CommandTimeout is in seconds: a query running longer than 30 seconds fails
                    ' with a SqlException, which the catch below wraps.
                    cmdCommandSelect.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Integer argument, so the value is
                    ' sent as an int.
                    cmdCommandSelect.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                    ' The connection is already open, so the adapter uses it and leaves it open;
                    ' the explicit Close after these blocks releases it before disposal.
                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                        ' Fill the DataSet
                        GetDataSet = New clsDsGiftCard
                        ' Fill adds the rows to the dataset table named GiftCard; an ID with no
                        ' row gives a dataset whose GiftCard table holds zero rows, not Nothing.
                        daDataAdapter.Fill(GetDataSet, "GiftCard")
                    End Using

                End Using

                'close connection
                conLocalConnection.Close()

            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            ' ThreadAbortException is caught first so it propagates unwrapped; anything else,
            ' including a timeout, becomes "clsDbGiftCard.GetDataSet: Error retrieving data from
            ' table "GiftCard": " followed by the original message.
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function
    ''' <summary>
    ''' Returns a populated dataset of all columns of the row with the given key.
    ''' </summary>
    ''' <param name="intGiftCardID">GiftCardID - Primary Key</param>
    ''' <param name="strOrderBy">Order By</param>
    ''' <returns>clsDsGiftCard with retrieved data</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intGiftCardID As Integer) As clsDsGiftCard
        ' CheckOrderBy runs while strSql is built inside this Try, so a rejected sort order
        ' arrives wrapped in this method's ApplicationException and no connection is ever opened.
        Try
            ' A column in ORDER BY cannot be passed as a SQL parameter, so the text is
            ' concatenated after CheckOrderBy accepts it; "Code DESC" gives "... WHERE
            ' [GiftCardID] = @GiftCardID ORDER BY Code DESC".
            Dim strSql As String = _
                "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard] " & _
                "WHERE [GiftCardID] = @GiftCardID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Same connection handling as GetDataSet: opened per call and disposed on exit,
            ' including on error.
            Using conLocalConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open connection
                conLocalConnection.Open()

                'get records and fill data table
                Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, conLocalConnection)
                    cmdCommandSelect.CommandTimeout = 30

                    cmdCommandSelect.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                        ' Fill the DataSet
                        GetDataSetSort = New clsDsGiftCard
                        daDataAdapter.Fill(GetDataSetSort, "GiftCard")
                    End Using

                End Using

                'close connection
                conLocalConnection.Close()


            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function
    ''' <summary>
    ''' Returns a dataset of GiftCard columns and rows that match the method parameters.
    ''' </summary>
    ''' <returns>clsDsGiftCard with data</returns>
    Friend Shared Function GetRecord(ByVal intGiftCardID As Integer) As clsDsGiftCard
        Try
            ' Builds the same query and returns the same data as GetDataSet(intGiftCardID); only
            ' the prefix of a wrapped error message differs.
            Dim strSql As String = _
                "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard] " & _
                "WHERE [GiftCardID] = @GiftCardID"

            Using conLocalConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open connection
                conLocalConnection.Open()

                'get records and fill data table
                Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, conLocalConnection)
                    cmdCommandSelect.CommandTimeout = 30

                    cmdCommandSelect.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                        ' Fill the DataSet
                        GetRecord = New clsDsGiftCard
                        ' A missing ID gives a returned dataset whose GiftCard table is empty.
                        daDataAdapter.Fill(GetRecord, "GiftCard")
                    End Using

                End Using

                'close connection
                conLocalConnection.Close()

            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetRecord: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function
    ''' <summary>
    ''' Returns a dataset of GiftCard columns and rows that match the method parameters.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter Array: Query parameters identical to column name.</param>
    ''' <returns>clsDsGiftCard with data</returns>
    ''' <remarks>Unspecified parameters will be excluded from query and will be NULL in 
    ''' database. To retrieve by NULL value pass DBNull.Value the parameters Value.</remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGiftCard
        Try
            Dim strSql As String
            ' aList holds one condition per parameter, in the order the parameters were passed.
            Dim aList As New List(Of String)

            ' The base query has no WHERE; conditions are appended only when at least one
            ' parameter is given, so GetRecord() with no arguments returns every GiftCard row.
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard]"

            ' Generate sql for any criteria
            For Each sp As SqlClient.SqlParameter In aspParams

                ' The exception thrown here is caught by this method's own Catch and wrapped
                ' again, so a parameter named "Code" reaches the caller as
                ' "clsDbGiftCard.GetRecord: Error retrieving data from table "GiftCard": Parameter
                ' name missing leading '@'. Parameter: Code".
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' The column name is the parameter name with '@' trimmed from both ends, so
                ' "@Code" gives "[Code] = @Code". The same name is both the column and the
                ' placeholder, so it has to match a column of GiftCard. A DBNull.Value gives
                ' "[Code] IS NULL" instead.
                If sp.Value Is DBNull.Value Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] IS NULL")
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
                End If
            Next

            ' Add criteria if any SqlParamaters were passed
            If aList.Count > 0 Then strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            ' get records and fill data table
            Using conLocalConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open connection
                conLocalConnection.Open()

                ' Every placeholder in strSql comes from a name in aspParams, so AddRange supplies
                ' each value; an IS NULL parameter stays attached but unused. AddRange attaches
                ' the caller's own SqlParameter objects, and one parameter can belong to only one
                ' collection, so callers must pass new objects for each call.
                Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, conLocalConnection)
                    cmdCommandSelect.CommandTimeout = 30
                    ' Add parameters to command
                    cmdCommandSelect.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                        ' Fill the DataSet
                        GetRecord = New clsDsGiftCard
                        ' @Code = "X" with @Active = True gives "... WHERE [Code] = @Code AND
                        ' [Active] = @Active" and fills only rows meeting both conditions.
                        daDataAdapter.Fill(GetRecord, "GiftCard")
                    End Using

                End Using

                'close connection
                conLocalConnection.Close()

            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetRecord: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function
    ''' <summary>
    ''' Returns a dataset of GiftCard columns and rows that matches the method parameters.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter Array: Query parameters identical to column name.</param>
    ''' <returns>clsDsGiftCard with data</returns>
    ''' <remarks>Unspecified parameters will be excluded from query and will be NULL in 
    ''' database. To retrieve by NULL value pass DBNull.Value the parameters Value. 
    ''' String parameters however MUST be specified with a Wildcard using standard SQL syntax 
    ''' since the query is inexact by nature.</remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGiftCard
        Try
            Dim strSql As String
            Dim aList As New List(Of String)

            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard]"

            ' Generate sql for any criteria
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Use SQL LIKE if param is string
                If TypeOf sp.Value Is String Then
                    ' Only String values use LIKE, so wildcards are the caller's job: "AB%"
                    ' matches codes starting with AB, while "AB" matches only AB. DBNull.Value gives
                    ' IS NULL, and values of other types use '='.
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & sp.ParameterName)
                ElseIf TypeOf sp.Value Is DBNull Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] IS NULL")
                Else
                    ' Non-string values such as an Integer for @GiftCardID or a Boolean for
                    ' @Active are matched exactly; @Code = "AB%" with @Active = True gives "[Code]
                    ' LIKE @Code AND [Active] = @Active".
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
                End If
            Next

            ' Add criteria if any SqlParamaters were passed
            If aList.Count > 0 Then strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            ' get records and fill data table
            Using conLocalConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'open connection
                conLocalConnection.Open()

                ' Parameters reach the command unchanged, so a String's % and _ act as LIKE
                ' wildcards just as typed, and a literal % or _ has to be escaped by the caller.
                Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, conLocalConnection)
                    cmdCommandSelect.CommandTimeout = 30
                    ' Add parameters to command
                    cmdCommandSelect.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                        ' Fill the DataSet
                        GetRecordLike = New clsDsGiftCard
                        ' A dataset is returned even when nothing matches; its GiftCard table is
                        ' then empty.
                        daDataAdapter.Fill(GetRecordLike, "GiftCard")
                    End Using

                End Using

                'close connection
                conLocalConnection.Close()

            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetRecord: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the unfiltered query, or Nothing for an empty table; with no ORDER
    ''' BY, the server decides which row comes first. The caller owns scConnection: it is not
    ''' opened, closed or disposed here, and Fill opens a closed connection only for its own
    ''' duration.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection) As clsDbGiftCard.clsDrGiftCard

        ' Setting the result first means that leaving the Using blocks without finding a row
        ' returns Nothing.
        GetDataRow = Nothing

        Try
            Dim strSql As String = _
                "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard]"

            ' The command gets no Transaction, so it cannot run on a scConnection with an open
            ' SqlTransaction; SqlClient raises an error in that case, and the error is wrapped
            ' below.
            Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommandSelect.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                    ' The typed table is what lets the first row be cast to clsDrGiftCard; the
                    ' cast depends on clsDtGiftCard creating rows of that class.
                    Using dt As New clsDbGiftCard.clsDtGiftCard

                        ' Fill the DataSet
                        daDataAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            ' Returning from inside the Using blocks still disposes the command,
                            ' adapter and table before the caller receives the row.
                            Return DirectCast(dt.Rows(0), clsDbGiftCard.clsDrGiftCard)
                        End If

                    End Using
                End Using
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataRow: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Builds the same '=' and IS NULL conditions as GetRecord, but runs them on the caller's
    ''' connection and keeps only the first matching row. With no parameters it behaves like
    ''' GetDataRow(scConnection).
    ''' </summary>
    Friend Shared Function GetDataRow( _
             ByVal scConnection As SqlClient.SqlConnection, _
             ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGiftCard.clsDrGiftCard

        GetDataRow = Nothing

        Try
            Dim strSql As String
            Dim aList As New List(Of String)

            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard]"

            ' Generate sql for any criteria
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' If no row matches, dt stays empty and the method returns Nothing; if several
                ' match, only the first one in server order is returned.
                If TypeOf sp.Value Is DBNull Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] IS NULL")
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
                End If
            Next

            ' Add criteria if any SqlParamaters were passed
            If aList.Count > 0 Then strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")

                Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommandSelect.CommandTimeout = 30

                    ' The same AddRange rule as in GetRecord applies: pass fresh SqlParameter
                    ' objects on each call.
                    cmdCommandSelect.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                        Using dt As New clsDbGiftCard.clsDtGiftCard

                            ' Fill the DataSet
                            daDataAdapter.Fill(dt)

                            If dt.Rows.Count > 0 Then
                                Return DirectCast(dt.Rows(0), clsDbGiftCard.clsDrGiftCard)
                            End If

                        End Using
                    End Using
                End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataRow: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try

    End Function
    Friend Shared Function GetDataRowLike( _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGiftCard.clsDrGiftCard

        GetDataRowLike = Nothing

        Try
            Dim strSql As String
            Dim aList As New List(Of String)

            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard]"

            ' Generate sql for any criteria
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Use SQL LIKE if param is string
                If TypeOf sp.Value Is String Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & sp.ParameterName)
                ElseIf TypeOf sp.Value Is DBNull Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] IS NULL")
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
                End If
            Next

            ' Add criteria if any SqlParamaters were passed
            If aList.Count > 0 Then strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")

            Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommandSelect.CommandTimeout = 30

                cmdCommandSelect.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                    Using dt As New clsDbGiftCard.clsDtGiftCard

                        ' Fill the DataSet
                        daDataAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            Return DirectCast(dt.Rows(0), clsDbGiftCard.clsDrGiftCard)
                        End If

                    End Using
                End Using
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataRow: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Looks up one row by key on the caller's connection and returns it as clsDrGiftCard, or
    ''' Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intGiftCardID As Integer) As clsDbGiftCard.clsDrGiftCard

        GetDataRow = Nothing

        Try
            Dim strSql As String = _
                "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard] " & _
                "WHERE [GiftCardID] = @GiftCardID"

            ' Because the key is typed Integer, this overload needs no '@' check and builds no
            ' conditions.
            Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommandSelect.CommandTimeout = 30

                cmdCommandSelect.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                    Using dt As New clsDbGiftCard.clsDtGiftCard

                        ' Fill the DataSet
                        daDataAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            Return DirectCast(dt.Rows(0), clsDbGiftCard.clsDrGiftCard)
                        End If

                    End Using
                End Using
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataRow: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Reads every GiftCard row into a new clsDtGiftCard on the caller's connection; an empty
    ''' GiftCard table yields an empty clsDtGiftCard, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
           ByVal scConnection As SqlClient.SqlConnection) As clsDbGiftCard.clsDtGiftCard
        Try
            Dim strSql As String = _
                "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard]"

            Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommandSelect.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                    ' Fill the DataSet
                    GetDataTable = New clsDbGiftCard.clsDtGiftCard
                    daDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            ' If Fill fails, the table created above is dropped and only the wrapped exception
            ' reaches the caller.
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function
    ''' <summary>
    ''' Reads the whole table in a caller-chosen order; "CurrentValue DESC, Code" sorts by
    ''' descending current value and breaks ties by Code ascending, SQL's default direction.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
           ByVal strOrderBy As String, _
           ByVal scConnection As SqlClient.SqlConnection) As clsDbGiftCard.clsDtGiftCard
        Try
            ' The sort text is checked before the command exists, so a rejected order never
            ' reaches the server.
            Dim strSql As String = _
                "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommandSelect.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                    ' Fill the DataSet
                    GetDataTableSort = New clsDbGiftCard.clsDtGiftCard
                    daDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function
    ''' <summary>
    ''' Returns every row meeting all conditions; with no parameters it returns the whole table,
    ''' like GetDataTable(scConnection).
    ''' </summary>
    Friend Shared Function GetDataTable( _
           ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGiftCard.clsDtGiftCard
        Try
            Dim strSql As String
            Dim aList As New List(Of String)

            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard]"

            ' Generate sql for any criteria
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' DBNull.Value turns a parameter into a null test: @Activated = DBNull.Value gives
                ' "[Activated] IS NULL" and selects cards with no Activated value.
                If TypeOf sp.Value Is DBNull Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] IS NULL")
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
                End If
            Next

            ' Add criteria if any SqlParamaters were passed
            If aList.Count > 0 Then strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")

            Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommandSelect.CommandTimeout = 30

                ' Add parameters to command
                cmdCommandSelect.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                    ' Fill the DataSet
                    GetDataTable = New clsDbGiftCard.clsDtGiftCard
                    daDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
           ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGiftCard.clsDtGiftCard
        Try
            Dim strSql As String
            Dim aList As New List(Of String)

            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard]"

            ' Generate sql for any criteria
            For Each sp As SqlClient.SqlParameter In aspParams

                ' Parameters are checked before CheckOrderBy runs, so when both a parameter name
                ' and the sort order are bad, the '@' error is the one reported.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                If TypeOf sp.Value Is DBNull Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] IS NULL")
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
                End If
            Next

            ' Add criteria if any SqlParamaters were passed
            If aList.Count > 0 Then strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")

            ' ORDER BY is appended after the optional WHERE so the clauses stay in valid order,
            ' e.g. "... FROM [GiftCard] WHERE [Active] = @Active ORDER BY Created DESC"; with no
            ' parameters it follows FROM directly.
            strSql = strSql & _
                " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommandSelect.CommandTimeout = 30

                ' Add parameters to command
                cmdCommandSelect.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                    ' Fill the DataSet
                    GetDataTableSort = New clsDbGiftCard.clsDtGiftCard
                    daDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function
    ''' <summary>
    ''' Returns every row meeting all conditions, with String values matched by LIKE and others by
    ''' '=' or IS NULL; no match gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGiftCard.clsDtGiftCard
        Try
            Dim strSql As String
            Dim aList As New List(Of String)

            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard]"

            ' Generate sql for any criteria
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Use SQL LIKE if param is string
                If TypeOf sp.Value Is String Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & sp.ParameterName)
                ElseIf TypeOf sp.Value Is DBNull Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] IS NULL")
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
                End If
            Next

            ' Add criteria if any SqlParamaters were passed
            If aList.Count > 0 Then strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")

            Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommandSelect.CommandTimeout = 30

                ' Add parameters to command
                cmdCommandSelect.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                    ' Fill the DataSet
                    GetDataTableLike = New clsDbGiftCard.clsDtGiftCard
                    daDataAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function
    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the checked ordering of
    ''' GetDataTableSort, in that clause order.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGiftCard.clsDtGiftCard
        Try
            Dim strSql As String
            Dim aList As New List(Of String)

            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard]"

            ' Generate sql for any criteria
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Use SQL LIKE if param is string
                If TypeOf sp.Value Is String Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & sp.ParameterName)
                ElseIf TypeOf sp.Value Is DBNull Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] IS NULL")
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
                End If
            Next

            ' Add criteria if any SqlParamaters were passed
            If aList.Count > 0 Then strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")

            ' As in GetDataTableSort, the WHERE clause comes first if there is one, then ORDER BY.
            strSql = strSql & _
                " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommandSelect.CommandTimeout = 30

                ' Add parameters to command
                cmdCommandSelect.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                    ' Fill the DataSet
                    GetDataTableLikeSort = New clsDbGiftCard.clsDtGiftCard
                    daDataAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function
    ''' <summary>
    ''' Returns a clsDtGiftCard holding the row with the given ID, or an empty table if there is
    ''' none; GetDataRow with the same arguments returns that row itself instead.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intGiftCardID As Integer) As clsDbGiftCard.clsDtGiftCard
        Try
            Dim strSql As String = _
                "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] " & _
                "FROM [GiftCard] " & _
                "WHERE [GiftCardID] = @GiftCardID"

            Using cmdCommandSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommandSelect.CommandTimeout = 30

                cmdCommandSelect.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommandSelect)

                    ' Fill the DataSet
                    GetDataTable = New clsDbGiftCard.clsDtGiftCard
                    daDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Do not log thread resets
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Accepts only a list of the table's columns, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' This list has to match the seven selected columns; a column added to the SELECT can only
        ' be sorted on once it is listed here too.
        Dim astrColumns() As String = {"GiftCardID", "Code", "Created", "Activated", "InitialValue", "CurrentValue", "Active"}

        ' If() turns Nothing into an empty string, which then fails as a term with no words, so a
        ' null or empty sort order throws rather than producing a bare "ORDER BY". Commas separate
        ' terms: "Code DESC, Created" splits into "Code DESC" and " Created".
        For Each strTerm As String In Split(If(strOrderBy, ""), ",")
            ' Empty entries are dropped, so runs of spaces collapse: " Created " gives one word
            ' and "Created  ASC" gives two.
            Dim astrWords() As String = strTerm.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

            ' A term is rejected if it has no words or more than two, if its first word without
            ' square brackets is not a listed column (case ignored), or if a second word is
            ' anything other than ASC or DESC. "code desc" and "[Code]" pass; "Code DESCENDING"
            ' and "Code,,Created" (an empty middle term) throw.
            If astrWords.Length = 0 OrElse astrWords.Length > 2 _
                OrElse Not astrColumns.Contains(astrWords(0).Trim(New Char() {"["c, "]"c}), StringComparer.OrdinalIgnoreCase) _
                OrElse (astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                                                          OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
                ' The first bad term ends the check, and the message quotes the whole input
                ' string, not only that term.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The input comes back unchanged, so its casing, brackets and spacing reach the SQL
        ' exactly as the caller wrote them.
        Return strOrderBy
    End Function

End Class
