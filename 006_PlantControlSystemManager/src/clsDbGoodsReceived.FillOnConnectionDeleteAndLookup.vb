' Reads, deletes and looks up rows of the GoodsReceived table. Every SELECT lists the same seven
' columns and fills the caller's DataSet under the table name "GoodsReceived". The overloads
' differ in four ways: a single fldGoodsReceivedID filter or a ParamArray of SqlParameters,
' equality or LIKE matching for string values, an optional ORDER BY built by OrderByTerm, and an
' optional caller transaction. Two Delete overloads open their own connection from
' Connection.PcsConnectionString; every other database method uses the caller's connection. All
' methods are Shared and keep no state, and every failure except a thread abort is rethrown as an
' ApplicationException that wraps the original.
Partial Friend NotInheritable Class clsDbGoodsReceived

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for selecting from table "GoodsReceived".  This method takes a collections of parameters, selects data from the table, and sorts retrieved rows into a provided dataset.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Filters by any set of columns on the caller's connection with no transaction, then
        ' sorts. String values are matched with LIKE and all other values with =. The connection
        ' may be closed, because SqlDataAdapter.Fill opens a closed connection and closes it again
        ' afterwards.
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim astrSearchCriteria As New List(Of String)

            ' The seven column names are hard-coded. A column added to the table will not come
            ' back from any select in this class until it is also listed in each SELECT below.
            strSQL = "SELECT [fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], " & _
             "[fldOperatorCode], " & _
             "[fldGoodsReceivedNote], " & _
             "[fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed] " & _
             "FROM [GoodsReceived]"
            For Each aspParam In aspParams
                ' The part of each name after "@" becomes the column name in the SQL text, so a
                ' name without "@" is rejected before any SQL runs. This Throw sits inside the
                ' Try, so the caller receives it wrapped in a second ApplicationException by the
                ' Catch at the bottom.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' No wildcards are added to the value. For example, @fldGoodsReceivedSupplierName
                ' with the value "North%" gives "[fldGoodsReceivedSupplierName] LIKE
                ' @fldGoodsReceivedSupplierName" and matches names that start with North. A value
                ' with no % or _ matches much like =.
                If TypeOf (aspParam.Value) Is String Then
                    ' Use the like comparison for text fields
                    astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Trim removes "@" from both ends of the name. For example,
                    ' "@fldGoodsReceivedProcessed" becomes "[fldGoodsReceivedProcessed] =
                    ' @fldGoodsReceivedProcessed". Only the name is put into the SQL text, and the
                    ' value travels as a parameter, so every name must be a real column of
                    ' GoodsReceived.
                    astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' An empty ParamArray adds no WHERE clause, so every row in the table is fetched.
            If astrSearchCriteria.Count > 0 Then
                ' Two parameters, @a holding a string and @b holding a number, give " WHERE [a]
                ' LIKE @a AND [b] = @b". Every condition must hold for a row to be returned.
                strSQL &= " WHERE " & Join(astrSearchCriteria.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause, so it is appended only after the filters
            ' are built. The text returned by OrderByTerm goes straight into the SQL.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and fill data adapter
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Allows the query 30 seconds to run before SqlClient raises a timeout, which then
                ' reaches the caller wrapped by the Catch below.
                cmdToExecute.CommandTimeout = 30
                ' The same SqlParameter objects the caller passed are attached here, and their
                ' names must match the placeholders written into strSQL above. A SqlParameter can
                ' belong to only one command's collection at a time.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    ' Rows go into the DataTable named "GoodsReceived" inside dsDataSet, which the
                    ' adapter creates if it does not exist. Existing rows are kept, not cleared
                    ' first.
                    daAdapter.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Lets a thread abort pass through as it is, instead of being wrapped in
            ' ApplicationException like every other error.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended to the
            ' text. The prefix reads "Fill" for every select variant in this class.
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for selecting from table "GoodsReceived".  Selects data using individual filters and returns the results in the supplied dataset.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsReceivedID As Long)
        ' Fetches the rows whose fldGoodsReceivedID equals the given value, using the caller's
        ' connection with no transaction. The connection may be closed when this is called, since
        ' the adapter opens it as needed.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], " & _
             "[fldOperatorCode], " & _
             "[fldGoodsReceivedNote], " & _
             "[fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed] " & _
             "FROM [GoodsReceived] " & _
             "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            ' Create and fill data adapter
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as a
                ' bigint.
                cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for selecting from table "GoodsReceived".  Selects data using individual filters, sorts, and returns the results in the supplied dataset.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsReceivedID As Long)
        ' Same ID filter as Fill, with a sort added.
        Try
            Dim strSQL As String

            ' OrderByTerm runs while this string is being built, before any command exists. An
            ' exception it raises is therefore wrapped by the same Catch as a database error.
            strSQL = "SELECT [fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], " & _
             "[fldOperatorCode], " & _
             "[fldGoodsReceivedNote], " & _
             "[fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed] " & _
             "FROM [GoodsReceived] " & _
             "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID " & _
             "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and fill data adapter
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for selecting from table "GoodsReceived".  Selects all data and returns the results in the supplied dataset.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        ' Fetches every row, with no filter, through stTransaction. The three-argument SqlCommand
        ' constructor attaches the command to the transaction. SqlClient requires this when the
        ' connection has a pending local transaction, so these overloads are the ones to use
        ' inside one.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], " & _
             "[fldOperatorCode], " & _
             "[fldGoodsReceivedNote], " & _
             "[fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed] " & _
             "FROM [GoodsReceived]"

            ' Create and fill data adapter
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as every other command here. An unfiltered read of a large
                ' table is the likeliest to reach it.
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for selecting from table "GoodsReceived".  Selects all data, sorts, and returns the results in the supplied dataset.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        ' Fetches and sorts every row inside the caller's transaction.
        Try
            Dim strSQL As String

            ' With no WHERE clause, ORDER BY follows FROM directly, so a space before it is needed
            ' and is supplied by the preceding literal.
            strSQL = "SELECT [fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], " & _
             "[fldOperatorCode], " & _
             "[fldGoodsReceivedNote], " & _
             "[fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed] " & _
             "FROM [GoodsReceived] " & _
             "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and fill data adapter
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for selecting from table "GoodsReceived".  This method takes a collections of parameters, selects data from the table, and returns the results in the supplied dataset.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' ParamArray filter inside a transaction. Unlike FillLike, string values are also compared
        ' with =, so a % in the value is matched as a literal character.
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim astrSearchCriteria As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], " & _
             "[fldOperatorCode], " & _
             "[fldGoodsReceivedNote], " & _
             "[fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed] " & _
             "FROM [GoodsReceived]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Each parameter becomes an exact-match condition on the column named after "@",
                ' whatever the value's type.
                astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters, this overload behaves like the unfiltered Fill(dsDataSet,
            ' scConnection, stTransaction).
            If astrSearchCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(astrSearchCriteria.ToArray, " AND ")
            End If

            ' Create and fill data adapter
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Only the names appear in the SQL text, and the values are sent separately by
                ' SqlClient.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for selecting from table "GoodsReceived".  This method takes a collections of parameters, selects and sorts data from the table, and returns the results in the supplied dataset.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Exact-match ParamArray filter inside a transaction, followed by a sort.
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim astrSearchCriteria As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], " & _
             "[fldOperatorCode], " & _
             "[fldGoodsReceivedNote], " & _
             "[fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed] " & _
             "FROM [GoodsReceived]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If astrSearchCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(astrSearchCriteria.ToArray, " AND ")
            End If
            ' The sort is appended whether or not a WHERE clause was added, so it works with an
            ' empty ParamArray as well.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and fill data adapter
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The parameters are attached after the full text, ORDER BY included, has been set
                ' on the command.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for selecting from table "GoodsReceived".  This method takes a collections of parameters, selects data from the table, and returns the results in the supplied dataset.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' ParamArray filter inside a transaction, with LIKE for string values and = for everything
        ' else, and no sort.
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim astrSearchCriteria As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], " & _
             "[fldOperatorCode], " & _
             "[fldGoodsReceivedNote], " & _
             "[fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed] " & _
             "FROM [GoodsReceived]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The test looks at the runtime type of Value, not at the parameter's SqlDbType. A
                ' string held in a parameter typed as a number still gets LIKE.
                If TypeOf (aspParam.Value) Is String Then
                    ' Use the like comparison for text fields
                    astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If astrSearchCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(astrSearchCriteria.ToArray, " AND ")
            End If

            ' Create and fill data adapter
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout applies to the query only; it does not limit how long the
                ' surrounding transaction stays open.
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for selecting from table "GoodsReceived".  This method takes a collectiosn of parameters, selects and sorts data from the table, and returns the results in the supplied dataset.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Same filtering as the first FillLikeSort, but run through stTransaction, and with
        ' results sorted.
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim astrSearchCriteria As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], " & _
             "[fldOperatorCode], " & _
             "[fldGoodsReceivedNote], " & _
             "[fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed] " & _
             "FROM [GoodsReceived]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' For example, a string @fldOperatorCode gives LIKE, while a Boolean
                ' @fldGoodsReceivedProcessed gives = in the same statement.
                If TypeOf (aspParam.Value) Is String Then
                    ' Use the like comparison for text fields
                    astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If astrSearchCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(astrSearchCriteria.ToArray, " AND ")
            End If
            ' Sorting is applied after all LIKE and = conditions have been joined.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and fill data adapter
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' A parameter whose name appears in no condition still could not reach this point,
                ' because each name produces exactly one condition above.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for selecting from table "GoodsReceived".  Selects data using individual filters and returns the results in the supplied dataset.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldGoodsReceivedID As Long)
        ' Fetches the rows for one fldGoodsReceivedID inside the caller's transaction. Within that
        ' transaction, uncommitted changes made through the same transaction are visible.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], " & _
             "[fldOperatorCode], " & _
             "[fldGoodsReceivedNote], " & _
             "[fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed] " & _
             "FROM [GoodsReceived] " & _
             "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            ' Create and fill data adapter
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GoodsReceived")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Fill: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for deleting from table "GoodsReceived".  Deletes data from table based on data supplied.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldGoodsReceivedID As Long)
        ' Deletes by fldGoodsReceivedID on a new connection built from
        ' Connection.PcsConnectionString. The delete commits by itself, outside any transaction
        ' the caller holds on another connection.
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [GoodsReceived] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            'Create and open connection
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' ExecuteNonQuery needs an open connection, and unlike a data adapter it does not
                ' open one itself.
                scConnection.Open()

                ' Create and execute command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    ' The count of affected rows is discarded. An ID that matches nothing deletes
                    ' nothing and raises no error.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close connection 
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Delete: Error deleting data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for deleting from table "GoodsReceived".  Deletes data from table using individual filters.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Deletes rows matching every given column on its own new connection, comparing each value
        ' with =.
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim astrSearchCriteria As New List(Of String)

            strSQL = "DELETE FROM [GoodsReceived]"

            ' Create connection 
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the names are checked, so a bad name still opens
                ' a connection, which Using then disposes.
                scConnection.Open()

                ' Add each filter
                For Each aspParam In aspParams
                    If aspParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    End If
                    ' Values of any type are matched exactly. Unlike the FillLike methods, there
                    ' is no LIKE here.
                    astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                Next
                ' An empty ParamArray leaves the DELETE without a WHERE clause, so it removes
                ' every row in GoodsReceived.
                If astrSearchCriteria.Count > 0 Then
                    strSQL &= " WHERE " & Join(astrSearchCriteria.ToArray, " AND ")
                End If

                ' Create and execute command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached here, so they cannot also be
                    ' in another command's collection.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close connection
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Delete: Error deleting data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for deleting from table "GoodsReceived".  Deletes data from table based on data supplied.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsReceivedID As Long)
        ' Deletes by ID on the caller's connection. That connection must already be open, because
        ' ExecuteNonQuery does not open it, and it stays open for the caller.
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [GoodsReceived] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            ' Create and execute command
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                ' No rows affected is not treated as an error.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Delete: Error deleting data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for deleting from table "GoodsReceived".  This method takes a collections of parameters and deletes data from the table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' ParamArray delete on the caller's open connection, with no transaction, so each delete
        ' commits immediately.
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim astrSearchCriteria As New List(Of String)

            strSQL = "DELETE FROM [GoodsReceived]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' As in the other ParamArray Delete, no parameters means no WHERE clause, and every
            ' row is deleted.
            If astrSearchCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(astrSearchCriteria.ToArray, " AND ")
            End If

            ' Create and execute command
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' If the connection has a pending local transaction, SqlClient rejects this
                ' command; the transaction overloads below cover that case.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Delete: Error deleting data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for deleting from table "GoodsReceived".  Deletes data from table based on data supplied.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldGoodsReceivedID As Long)
        ' Deletes by ID as part of stTransaction. The row is only gone for good once the caller
        ' commits, and a rollback restores it.
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [GoodsReceived] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            ' Create and execute command
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                ' Nothing from the result is checked, so success here does not mean a row existed.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Delete: Error deleting data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-generated stored procedure wrapper for deleting from table "GoodsReceived".  This method takes a collections of parameters and deletes data from the table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' ParamArray delete inside the caller's transaction, using exact matches and no WHERE
        ' clause when no parameters are given.
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim astrSearchCriteria As New List(Of String)

            strSQL = "DELETE FROM [GoodsReceived]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                astrSearchCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If astrSearchCriteria.Count > 0 Then
                ' Conditions are joined with AND, so a row is deleted only when it matches every
                ' parameter.
                strSQL &= " WHERE " & Join(astrSearchCriteria.ToArray, " AND ")
            End If

            ' Create and execute command
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The delete is part of stTransaction. Its effect can be undone by rolling back
                ' that transaction.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.Delete: Error deleting data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Sub

#Region " Data Access Methods  "

    ''' <summary>
    ''' Does not query database.  Searches through given table and returns the first row that 
    ''' matches the given parameters.  THIS FUNCTION CANNOT FIND RECORDS THAT HAVE NOT YET BEEN SAVED TO DATABASE.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtGoodsReceived, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrGoodsReceived
        ' Searches an in-memory typed table without touching the database. It turns the parameters
        ' into a DataTable.Select filter expression, with the values written into the text,
        ' instead of into SQL.
        Dim aspParam As SqlClient.SqlParameter
        Dim astrSearchCriteria As New List(Of String)
        Dim adrMatchingRows() As clsDrGoodsReceived

        Try
            For Each aspParam In aspParams
                ' The "@" is still required even though it is then stripped with Substring(1).
                ' This keeps the same calling convention as the SQL methods.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The order of the type tests matters. Strings are handled first, so a
                ' numeric-looking string such as "12" is quoted as text instead of reaching
                ' IsNumeric.
                If TypeOf (aspParam.Value) Is String Then
                    ' Replace every apostrophe with two apostrophes to stop string concat attacks
                    astrSearchCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (aspParam.Value) Is Boolean Then
                    ' Concatenating a Boolean gives "True" or "False", for example
                    ' "fldGoodsReceivedProcessed = True". The Select expression syntax accepts
                    ' both words.
                    astrSearchCriteria.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value))
                ElseIf TypeOf (aspParam.Value) Is Date Then
                    ' Dates are written between # marks in month/day/year order using the
                    ' invariant culture, so the filter reads the same on any machine. The seven
                    ' fraction digits carry a DateTime's full precision, so a stored value has to
                    ' match to that precision to be found.
                    astrSearchCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    ' The invariant number format keeps "." as the decimal separator. For example,
                    ' 12.5 gives "fldX = 12.5" even where the local culture uses commas, and a
                    ' Long ID of 42 gives "fldGoodsReceivedID = 42".
                    astrSearchCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf (aspParam.Value) Is Guid Then
                    ' A Guid is written as a quoted string, and the expression engine compares it
                    ' against the column.
                    astrSearchCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
                Else
                    ' Any other type ends up here, for example DBNull.Value, which gives "Cannot
                    ' select by data type 'System.DBNull'". A value of Nothing makes GetType fail
                    ' instead, and that error is wrapped by the Catch below.
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter is an empty string, so Select returns all rows and the
            ' function returns the first of them. The cast assumes the returned array holds
            ' clsDrGoodsReceived rows.
            adrMatchingRows = CType(dtTable.Select(String.Join(" AND ", astrSearchCriteria.ToArray)), clsDrGoodsReceived())

            ' No match returns Nothing, not an exception, so callers must test the result before
            ' using it.
            If adrMatchingRows Is Nothing OrElse _
             adrMatchingRows.Length = 0 Then
                Return Nothing
            Else
                ' Only the first match is returned. Any other rows that satisfy the filter are
                ' ignored.
                Return adrMatchingRows(0)
            End If
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped, as in every other method here.
            Throw
        Catch ex As Exception
            ' Covers both rejected names and types and errors from evaluating the filter
            ' expression, such as a field name that is not a column of dtTable.
            Throw New ApplicationException("clsDbGoodsReceived.LookupDataRowFromTable: Error filtering data in table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
