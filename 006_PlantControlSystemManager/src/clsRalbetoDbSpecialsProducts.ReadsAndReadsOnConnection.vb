Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecialsProducts

    ''' <summary>
    ''' Every ORDER BY text in this class goes through this check, because the sort string is
    ''' joined into the SQL text rather than sent as a parameter. It checks only the shape of
    ''' the text. It does not check that the names are columns of SpecialsProducts, so an
    ''' unknown column passes here and fails only when SQL Server runs the query.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean

        ' Nothing returns False, so a caller that passes no sort order gets the "Invalid sort
        ' order" exception instead of an unsorted result.
        If strOrderBy Is Nothing Then
            Return False
        End If
        ' Accepts one or more comma-separated sort keys, each made only of word characters,
        ' dots and square brackets and optionally followed by ASC or DESC in any letter case.
        ' For example "[ProductID] DESC, SpecialID" passes, while "SpecialID + 1" fails
        ' because the plus sign and the extra term fall outside the pattern. An empty or
        ' all-whitespace string fails because each key needs at least one character.
        Return Regex.IsMatch(strOrderBy, "^\s*[\[\]\w\.]+(\s+(ASC|DESC))?(\s*,\s*[\[\]\w\.]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)

    End Function

    ''' <summary>
    ''' Returns a new typed dataset with the SpecialsProducts table filled. Rows are filtered by
    ''' the given parameters, with LIKE for String values and "=" otherwise, and sorted by
    ''' strOrderBy, which must be given. Opens and closes its own connection from
    ''' modGlobals.Connection.RalbetoConnectionString.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsSpecialsProducts

        Try

            ' The adapter fills the table named "SpecialsProducts". That name must match the
            ' typed dataset's table so the rows land in the typed table and not in a new
            ' untyped one.
            Dim dsDataSet As clsRalbetoDsSpecialsProducts
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]"

            ' The same SqlParameter objects are added to the command below. A SqlParameter
            ' belongs to one parameter collection at a time, so reusing one instance in a
            ' later command can throw an ArgumentException; pass new parameter objects on each
            ' call. With no parameters the loop adds nothing, no WHERE clause is built, and
            ' every row of SpecialsProducts is returned.
            For Each aspParam In aspParams
                ' The parameter name is also used as the column name. Trim("@") strips the
                ' marker, so "@SpecialPrice" filters [SpecialPrice]. A name without the
                ' leading "@" is rejected here. Any other name that is not a column of
                ' SpecialsProducts fails only when the query runs.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Make a list of all the parameters that are being filtered on.
                If TypeOf aspParam.Value Is String Then
                    ' A String value is matched with LIKE, so the caller puts any % or _
                    ' wildcards in the value itself. For "@ProductID" the clause reads
                    ' "[ProductID] LIKE @ProductID".
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Every non-String value, including DBNull, is compared with "=". Under
                    ' SQL Server's default ANSI_NULLS setting "= NULL" matches no row, so a
                    ' DBNull filter returns nothing rather than the rows that hold NULL in
                    ' that column.
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next

            ' If the list of filtered parameter names is not empty, add a WHERE clause
            If aList.Count > 0 Then
                ' The clauses are joined with AND, so every supplied parameter must match. For
                ' example, "@SpecialID" = 3 and "@ProductID" = 7 give " WHERE [SpecialID] =
                ' @SpecialID AND [ProductID] = @ProductID".
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            ' The sort text is checked after the WHERE clause is built but before any
            ' connection is opened, so an invalid order costs no database round trip. The
            ' exception thrown here is caught by the general handler at the end and thrown
            ' again inside a second ApplicationException.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' ORDER BY must follow WHERE in the statement, which is why it is appended last.
            strSQL &= " ORDER BY " & strOrderBy

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the stored procedure timeout
                    scCommand.CommandTimeout = 15

                    ' Add the parameter values
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter using command
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Create a new empty dataset
                        dsDataSet = New clsRalbetoDsSpecialsProducts

                        ' Fill the dataset with the data from the table
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using

                End Using

                ' Close the connection
                scConnection.Close()

            End Using

            ' Return the dataset
            Return dsDataSet

        Catch excError As System.Threading.ThreadAbortException

            ' ThreadAbortException is thrown again unchanged, so the abort is not turned into
            ' an ordinary ApplicationException by the handler below.
            Throw

        Catch excError As System.Exception

            ' Any other failure is wrapped here, with the original exception kept as
            ' InnerException. That includes a connection error, a query running past the
            ' 15-second timeout, or a validation error thrown above.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Returns a new dataset holding the rows whose SpecialID and ProductID both match. When
    ''' none match, the dataset is empty, not Nothing. Uses its own connection.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intSpecialID As Integer, ByVal intProductID As Integer) As clsRalbetoDsSpecialsProducts

        Try

            Dim dsDataSet As clsRalbetoDsSpecialsProducts
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]" & _
                     " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the stored procedure timeout
                    scCommand.CommandTimeout = 15

                    ' Add the parameter values
                    scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    ' AddWithValue takes the SQL type from the Integer arguments, so both keys
                    ' are sent as int.
                    scCommand.Parameters.AddWithValue("@ProductID", intProductID)

                    ' Create data adapter using command
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Create a new empty dataset
                        dsDataSet = New clsRalbetoDsSpecialsProducts

                        ' Fill the dataset with the data from the table
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using

                End Using

                ' Close the connection
                scConnection.Close()

            End Using

            ' Return the dataset
            Return dsDataSet

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Same filter as GetDataSet(Integer, Integer) plus a sort order that must be given.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intSpecialID As Integer, ByVal intProductID As Integer) As clsRalbetoDsSpecialsProducts

        Try

            Dim dsDataSet As clsRalbetoDsSpecialsProducts
            Dim strSQL As String

            ' Checked before the SQL text is built, so a missing or empty sort order throws
            ' before any connection is opened.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]" & _
                     " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID" & _
                     " ORDER BY " & strOrderBy

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the stored procedure timeout
                    scCommand.CommandTimeout = 15

                    ' Add the parameter values
                    scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    scCommand.Parameters.AddWithValue("@ProductID", intProductID)

                    ' Create data adapter using command
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Create a new empty dataset
                        dsDataSet = New clsRalbetoDsSpecialsProducts

                        ' Fill the dataset with the data from the table
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using

                End Using

                ' Close the connection
                scConnection.Close()

            End Using

            ' Return the dataset
            Return dsDataSet

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Integer, Integer) and still returns a whole dataset. A
    ''' caller wanting one row reads the first row of its SpecialsProducts table and must handle
    ''' an empty table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intSpecialID As Integer, ByVal intProductID As Integer) As clsRalbetoDsSpecialsProducts

        Try

            Dim dsDataSet As clsRalbetoDsSpecialsProducts
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]" & _
                     " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the stored procedure timeout
                    scCommand.CommandTimeout = 15

                    ' Add the parameter values
                    scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    scCommand.Parameters.AddWithValue("@ProductID", intProductID)

                    ' Create data adapter using command
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Create a new empty dataset
                        dsDataSet = New clsRalbetoDsSpecialsProducts

                        ' Fill the dataset with the data from the table
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using

                End Using

                ' Close the connection
                scConnection.Close()

            End Using

            ' Return the dataset
            Return dsDataSet

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetRecord: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Every parameter is compared with "=", even String values, so % and _ in a string are
    ''' matched as plain characters. Several rows can come back, and all rows when no parameters
    ''' are given.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsSpecialsProducts

        Try

            Dim dsDataSet As clsRalbetoDsSpecialsProducts
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Make a list of all the parameters that are being filtered on.
                aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            Next

            ' If the list of filtered parameter names is not empty, add a WHERE clause
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the stored procedure timeout
                    scCommand.CommandTimeout = 15

                    ' Add the parameter values
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter using command
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Create a new empty dataset
                        dsDataSet = New clsRalbetoDsSpecialsProducts

                        ' Fill the dataset with the data from the table
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using

                End Using

                ' Close the connection
                scConnection.Close()

            End Using

            ' Return the dataset
            Return dsDataSet

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetRecord: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Same as GetRecord(ParamArray) except that String values are matched with LIKE.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsSpecialsProducts

        Try

            Dim dsDataSet As clsRalbetoDsSpecialsProducts
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Make a list of all the parameters that are being filtered on.
                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next

            ' If the list of filtered parameter names is not empty, add a WHERE clause
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the stored procedure timeout
                    scCommand.CommandTimeout = 15

                    ' Add the parameter values
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter using command
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Create a new empty dataset
                        dsDataSet = New clsRalbetoDsSpecialsProducts

                        ' Fill the dataset with the data from the table
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using

                End Using

                ' Close the connection
                scConnection.Close()

            End Using

            ' Return the dataset
            Return dsDataSet

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetRecord: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Runs on the caller's connection, which stays the caller's to close. SqlDataAdapter.Fill
    ''' opens a closed connection and closes it again, and leaves an open one open, so either
    ''' state works. The query has no WHERE or ORDER BY, so the row returned is whichever one
    ''' SQL Server yields first, and Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts

        Try

            Dim drDataRow As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts = Nothing
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]"

            ' Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the stored procedure timeout
                scCommand.CommandTimeout = 15

                ' Create data adapter using command
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Create a new empty data row
                    Using dtDataTable As New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

                        ' Fill the datatable with the data from the table
                        sdaDataAdapter.Fill(dtDataTable)
                        ' Rows(0) is read only when a row exists, so an empty result returns
                        ' Nothing instead of throwing; callers must test for Nothing. The
                        ' returned row still belongs to the table created by this Using block.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Rows(0)
                        End If

                    End Using

                End Using

            End Using

            ' Return the first datarow in the datatable
            Return drDataRow

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataRow: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first row that matches every parameter by equality, or Nothing. No ORDER BY
    ''' is applied, so when several rows match, which one comes first is not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts

        Try

            Dim drDataRow As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts = Nothing
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Make a list of all the parameters that are being filtered on.
                aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            Next

            ' If the list of filtered parameter names is not empty, add a WHERE clause
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            ' Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the stored procedure timeout
                scCommand.CommandTimeout = 15

                ' Add the parameter values
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter using command
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Create a new empty data row
                    Using dtDataTable As New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

                        ' Fill the datatable with the data from the table
                        sdaDataAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Rows(0)
                        End If

                    End Using

                End Using

            End Using

            ' Return the first datarow in the datatable
            Return drDataRow

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataRow: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Same as GetDataRow(SqlConnection, ParamArray) except that String values are matched with
    ''' LIKE. That makes several matches, and so a first row that is not fixed, more likely.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts

        Try

            Dim drDataRow As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts = Nothing
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Make a list of all the parameters that are being filtered on.
                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next

            ' If the list of filtered parameter names is not empty, add a WHERE clause
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            ' Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the stored procedure timeout
                scCommand.CommandTimeout = 15

                ' Add the parameter values
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter using command
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Create a new empty data row
                    Using dtDataTable As New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

                        ' Fill the datatable with the data from the table
                        sdaDataAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Rows(0)
                        End If

                    End Using

                End Using

            End Using

            ' Return the first datarow in the datatable
            Return drDataRow

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataRow: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Returns the row for the SpecialID and ProductID pair on the caller's connection, or
    ''' Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intSpecialID As Integer, ByVal intProductID As Integer) As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts

        Try

            Dim drDataRow As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts = Nothing
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]" & _
                     " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            ' Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the stored procedure timeout
                scCommand.CommandTimeout = 15

                ' Add the parameter values
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)

                ' Create data adapter using command
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Create a new data row
                    Using dtDataTable As New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

                        ' Fill the datatable with the data from the table
                        sdaDataAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Rows(0)
                        End If

                    End Using

                End Using

            End Using

            ' Return the first datarow in the datatable
            Return drDataRow

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataRow: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Returns every row of SpecialsProducts on the caller's connection, unsorted. An empty
    ''' table comes back as an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

        Try

            Dim dtDataTable As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]"

            ' Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the stored procedure timeout
                scCommand.CommandTimeout = 15

                ' Create data adapter using command
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Create a new empty data table
                    dtDataTable = New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

                    ' Fill the datatable with the data from the table
                    sdaDataAdapter.Fill(dtDataTable)

                End Using

            End Using

            ' Return the datatable
            Return dtDataTable

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' In this overload the sort text comes before the connection in the argument list.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

        Try

            Dim dtDataTable As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts
            Dim strSQL As String

            ' A missing or empty sort order throws here, before the command is created.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]" & _
                     " ORDER BY " & strOrderBy

            ' Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the stored procedure timeout
                scCommand.CommandTimeout = 15

                ' Create data adapter using command
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Create a new empty data table
                    dtDataTable = New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

                    ' Fill the datatable with the data from the table
                    sdaDataAdapter.Fill(dtDataTable)

                End Using

            End Using

            ' Return the datatable
            Return dtDataTable

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Equality filter on the caller's connection. String values are matched as plain text, not
    ''' as patterns.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

        Try

            Dim dtDataTable As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Make a list of all the parameters that are being filtered on.
                aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            Next

            ' If the list of filtered parameter names is not empty, add a WHERE clause
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            ' Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the stored procedure timeout
                scCommand.CommandTimeout = 15

                ' Add the parameter values
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter using command
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Create a new empty data table
                    dtDataTable = New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

                    ' Fill the datatable with the data from the table
                    sdaDataAdapter.Fill(dtDataTable)

                End Using

            End Using

            ' Return the datatable
            Return dtDataTable

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Equality filter plus a sort order that must be given, on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

        Try

            Dim dtDataTable As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Make a list of all the parameters that are being filtered on.
                aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            Next

            ' If the list of filtered parameter names is not empty, add a WHERE clause
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If
            ' Checked after the WHERE clause is built, so a parameter missing its "@" is
            ' reported before a bad sort order.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & strOrderBy

            ' Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the stored procedure timeout
                scCommand.CommandTimeout = 15

                ' Add the parameter values
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter using command
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Create a new empty data table
                    dtDataTable = New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

                    ' Fill the datatable with the data from the table
                    sdaDataAdapter.Fill(dtDataTable)

                End Using

            End Using

            ' Return the datatable
            Return dtDataTable

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Filters with LIKE for String values and "=" otherwise, on the caller's connection,
    ''' unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

        Try

            Dim dtDataTable As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice]" & _
                     " FROM [SpecialsProducts]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Make a list of all the parameters that are being filtered on.
                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next

            ' If the list of filtered parameter names is not empty, add a WHERE clause
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            ' Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the stored procedure timeout
                scCommand.CommandTimeout = 15

                ' Add the parameter values
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter using command
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Create a new empty data table
                    dtDataTable = New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

                    ' Fill the datatable with the data from the table
                    sdaDataAdapter.Fill(dtDataTable)

                End Using

            End Using

            ' Return the datatable
            Return dtDataTable

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As System.Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & excError.Message, excError)

        End Try

    End Function

End Class
