' Reads rows of the Delivery table through a caller-supplied SqlConnection and returns them as one
' typed row, a typed table or a typed data set. Every reader builds the same five-column SELECT,
' may add a WHERE clause built from SqlParameter names or a DeliveryID key, may append ORDER BY
' text that CheckOrderBy must accept first, and then hands the command to a SqlDataAdapter. Fill
' opens a closed connection itself and closes it again afterwards, but leaves an already open
' connection open. Any failure except a thread abort is rethrown as an ApplicationException that
' names the method and keeps the original exception as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDelivery
#Region "Manually-built Methods"

    ' Accepts only a list of column names, each optionally followed by ASC or DESC.
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' The pattern is anchored at both ends, so the whole text must consist of sort terms
        ' separated by commas. Each term is an optional qualifier ending in a dot, then a name of
        ' word characters with optional brackets, then an optional ASC or DESC. For example,
        ' "DeliveryDate DESC, [DeliveryID]" passes. "DeliveryDate; DELETE FROM Delivery",
        ' "Delivery Date" and an empty string all fail, because semicolons, spaces inside names
        ' and empty input have no match.
        If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            ' Callers run this check inside their own Try block, so this exception reaches their
            ' callers wrapped in a second ApplicationException that carries the method prefix.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
    End Sub

#End Region

#Region "GetDataRow Methods"

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. There is no
    ''' ORDER BY, so the database decides which row comes first and no particular row is guaranteed.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDbDelivery.clsRalbetoDrDelivery
        Dim drResult As clsRalbetoDbDelivery.clsRalbetoDrDelivery = Nothing
        Try
            ' The column list is fixed, so the typed table receives exactly these five columns
            ' whatever else the Delivery table holds.
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            Using scmdSql As New SqlCommand(strSql, scConnection)
                ' CommandTimeout is in seconds, so a query that runs longer than 15 seconds fails
                ' with a SqlException, which the general catch below wraps.
                scmdSql.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    Using dtResult As New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                        sdaAdapter.Fill(dtResult)
                        ' An empty result leaves drResult as Nothing instead of throwing, so
                        ' callers must test the returned row for Nothing.
                        If dtResult.Rows.Count > 0 Then
                            drResult = dtResult.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that a thread abort is not reported as
            ' a data error by the wrapping catch that follows.
            Throw
        Catch ex As Exception
            ' The original message is appended after the method and table prefix, and the original
            ' exception is kept as InnerException, so the SqlException details stay available to
            ' the caller.
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ' This method can be used to return a single row if the parameters
    ' used passed in are unique (e.g. a Primary Key value).
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDbDelivery.clsRalbetoDrDelivery
        ' Each parameter name without its '@' is used as the column name. A parameter @VehicleID
        ' with value 7 therefore becomes "[VehicleID] = @VehicleID", and several parameters are
        ' joined with AND. With no parameters the query has no filter and behaves like the
        ' unfiltered overload.
        Dim drResult As clsRalbetoDbDelivery.clsRalbetoDrDelivery = Nothing
        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            For Each sp As SqlParameter In aspParams
                ' This is checked before any SQL runs, because the name doubles as the placeholder
                ' in the query text. A name such as "VehicleID" would otherwise produce a
                ' column-to-column comparison instead of a bound value.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, and the rest is used as the column
                ' name exactly as written. A parameter whose name is not a Delivery column makes
                ' the server reject the query, and that error is then wrapped below.
                aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next
            ' This guard keeps the query free of a dangling WHERE when the ParamArray is empty.
            If aList.Count > 0 Then
                ' Join on a single item adds no " AND ", so one parameter yields "... FROM
                ' [Delivery] WHERE [VehicleID] = @VehicleID".
                strSql &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                ' The caller's own parameter objects are attached to the command and supply the
                ' values for the placeholders written into the text above.
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    Using dtResult As New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                        sdaAdapter.Fill(dtResult)
                        ' When the parameters match several rows, only the first row the server
                        ' returns is kept and the rest are discarded.
                        If dtResult.Rows.Count > 0 Then
                            drResult = dtResult.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ' Same method, but uses LIKE when the value is a String.
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDbDelivery.clsRalbetoDrDelivery
        ' Builds the WHERE clause exactly as the parameter overload above does, except that the
        ' operator is chosen separately for each parameter.
        Dim drResult As clsRalbetoDbDelivery.clsRalbetoDrDelivery = Nothing
        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only a String value selects LIKE, so the caller supplies the wildcards in the
                ' value. For example, "A%" matches values starting with A, while a string without
                ' % or _ compares much like =. Integer, Date, DBNull or Nothing values fall back
                ' to "=".
                If TypeOf (sp.Value) Is String Then
                    aList.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    Using dtResult As New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                        sdaAdapter.Fill(dtResult)
                        If dtResult.Rows.Count > 0 Then
                            drResult = dtResult.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ' The following function returns a single row based on a unique Primary Key value.
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer) As clsRalbetoDbDelivery.clsRalbetoDrDelivery
        ' Passing an Integer key selects this overload rather than the ParamArray one. The key is
        ' sent as a parameter and is never concatenated into the query text.
        Dim drResult As clsRalbetoDbDelivery.clsRalbetoDrDelivery = Nothing
        Try
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                ' AddWithValue infers the SQL int type from the Integer argument, so the
                ' comparison with DeliveryID needs no conversion in the query text.
                scmdSql.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    Using dtResult As New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                        sdaAdapter.Fill(dtResult)
                        If dtResult.Rows.Count > 0 Then
                            drResult = dtResult.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

#End Region

#Region "GetDataTable Methods"

    ''' <summary>
    ''' Unlike GetDataRow, this returns an empty typed table rather than Nothing when there are no
    ''' rows. The table is not disposed here, so the caller owns it and keeps it alive.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        ' dtResult is assigned only inside the Try block. Every failing path leaves through a
        ' Throw, so the Return never sees it unassigned.
        Dim dtResult As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Try
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dtResult = New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                    sdaAdapter.Fill(dtResult)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' The sort text is the first argument, which lets the ParamArray overloads keep their
    ''' parameters last as the language requires. For example, "DeliveryDate DESC" returns the
    ''' newest deliveries first.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Dim dtResult As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Try
            ' The check runs before the text is concatenated, because column names in ORDER BY
            ' cannot be passed as SqlParameters and the text goes into the query as written.
            CheckOrderBy(strOrderBy)
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] ORDER BY " & strOrderBy
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dtResult = New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                    sdaAdapter.Fill(dtResult)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Uses the same equality WHERE clause as the parameter GetDataRow but keeps every matching
    ''' row. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Dim dtResult As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dtResult = New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                    sdaAdapter.Fill(dtResult)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Dim dtResult As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            ' The parameter names are validated before the sort text, so a bad name is reported
            ' first. ORDER BY is then appended after the WHERE clause, as SQL requires.
            CheckOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dtResult = New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                    sdaAdapter.Fill(dtResult)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns every row that matches the mixed LIKE and = filter, with the operator chosen for
    ''' each parameter by whether its value is a String, as in GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Dim dtResult As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf (sp.Value) Is String Then
                    aList.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dtResult = New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                    sdaAdapter.Fill(dtResult)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Dim dtResult As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf (sp.Value) Is String Then
                    aList.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            ' The sort text is checked only after the filter has been built, so a bad parameter
            ' name is reported before bad sort text.
            CheckOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dtResult = New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                    sdaAdapter.Fill(dtResult)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns a table holding the rows whose DeliveryID equals the key. The table is empty, not
    ''' Nothing, when no row carries that key.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer) As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Dim dtResult As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Try
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                scmdSql.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dtResult = New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                    sdaAdapter.Fill(dtResult)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' The sort text is validated before the key-filtered query is built. The ORDER BY changes the
    ''' result only when more than one row carries the key.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer) As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Dim dtResult As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Try
            CheckOrderBy(strOrderBy)
            ' ORDER BY follows the fixed WHERE clause inside a single literal, so the clauses stay
            ' in the order SQL requires.
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID ORDER BY " & strOrderBy
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                scmdSql.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dtResult = New clsRalbetoDbDelivery.clsRalbetoDtDelivery
                    sdaAdapter.Fill(dtResult)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

#End Region

#Region "GetDataSet Methods"

    ''' <summary>
    ''' Fill with the name "Delivery" loads the rows into the data set's table of that name. The
    ''' adapter creates that table if the data set does not already contain it.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsDelivery
        Dim dsResult As clsRalbetoDsDelivery
        Try
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    ' Each call creates a new data set, so data sets returned by separate calls
                    ' share no rows or tables.
                    dsResult = New clsRalbetoDsDelivery
                    sdaAdapter.Fill(dsResult, "Delivery")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dsResult
    End Function

    ''' <summary>
    ''' Validates the sort text the same way as GetDataTableSort, but returns the sorted rows inside
    ''' a data set under the "Delivery" table name.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsDelivery
        Dim dsResult As clsRalbetoDsDelivery
        Try
            CheckOrderBy(strOrderBy)
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] ORDER BY " & strOrderBy
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dsResult = New clsRalbetoDsDelivery
                    sdaAdapter.Fill(dsResult, "Delivery")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dsResult
    End Function

    ''' <summary>
    ''' Filters by equality on each parameter as GetDataTable does and places the result in a data
    ''' set. With no parameters the data set receives the whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDelivery
        Dim dsResult As clsRalbetoDsDelivery
        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dsResult = New clsRalbetoDsDelivery
                    sdaAdapter.Fill(dsResult, "Delivery")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dsResult
    End Function

    ''' <summary>
    ''' The steps run in this order: the names are checked, the WHERE clause is built, the sort text
    ''' is checked and ORDER BY is appended, and then a single Fill loads the "Delivery" table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDelivery
        Dim dsResult As clsRalbetoDsDelivery
        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                aList.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            CheckOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy
            Using scmdSql As New SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 15
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSql)
                    dsResult = New clsRalbetoDsDelivery
                    sdaAdapter.Fill(dsResult, "Delivery")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try
        Return dsResult
    End Function

#End Region

End Class
