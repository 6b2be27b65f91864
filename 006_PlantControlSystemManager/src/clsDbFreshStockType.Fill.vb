' Loads rows of the FreshStockType table (ID, description and active columns) into a DataTable
' named "FreshStockType" inside the caller's DataSet. The overloads differ in three ways. They
' either open their own connection from modGlobals.Connection.PcsConnectionString or run on a
' connection the caller supplies, with or without a transaction. They return all rows, one ID, or
' rows filtered by a list of SqlParameters. Some also append an ORDER BY clause built by
' OrderByTerm. Each call builds its SQL text, runs it through a SqlDataAdapter with a 30 second
' timeout and wraps any failure, except a thread abort, in an ApplicationException; no state is
' kept between calls.
Partial Friend NotInheritable Class clsDbFreshStockType

#Region " Fill Methods "
    ''' <summary>
    ''' Filters with SqlParameters and sorts, on a connection it opens and closes itself. Each
    ''' parameter's name, without its '@', becomes the column reference in the WHERE clause, so it
    ''' must match a FreshStockType column exactly. String values are compared with LIKE, so the
    ''' caller puts any '%' or '_' wildcards inside the value itself; other values are compared with
    ''' '='.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhereParams As New List(Of String)

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            ' With an empty ParamArray this loop does nothing, no WHERE clause is added and every
            ' row of the table is loaded.
            For Each spParam In aspParams

                ' This exception is raised inside the Try, so the general Catch below wraps it:
                ' callers see it as the InnerException of an ApplicationException carrying the
                ' "Error retrieving data" prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends only on the runtime type of Value. A Value of Nothing, or
                ' DBNull, is not a String and so takes the '=' branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name. For example,
                    ' "@fldFreshStockTypeDescription" with value "Chill%" yields
                    ' "[fldFreshStockTypeDescription] LIKE @fldFreshStockTypeDescription". The
                    ' brackets make the stripped name a quoted column identifier.
                    lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A non-string value, such as a Boolean named "@fldFreshStockTypeActive",
                    ' yields "[fldFreshStockTypeActive] = @fldFreshStockTypeActive".
                    lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' This guard keeps a bare " WHERE " out of the SQL when no parameters were passed.
            If lstrWhereParams.Count > 0 Then
                ' Terms are joined with AND, so a row must satisfy all of them. For example, the
                ' Boolean and string parameters above give "FROM [FreshStockType] WHERE
                ' [fldFreshStockTypeActive] = @fldFreshStockTypeActive AND
                ' [fldFreshStockTypeDescription] LIKE @fldFreshStockTypeDescription".
                strSQL = strSQL & " WHERE " & Join(lstrWhereParams.ToArray(), " AND ")
            End If

            ' strOrderBy is appended as raw SQL text, not as a parameter. It must be a valid
            ' column list such as "[fldFreshStockTypeDescription] DESC".
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open a connection to the database and create a data adapter
            ' which is used to fill the table.
            Using cnDatabase As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened explicitly here. The adapter then leaves it open during
                ' Fill, and the explicit Close further down runs before the Using block disposes
                ' it.
                cnDatabase.Open()
                Using cmdNew As New SqlClient.SqlCommand(strSQL, cnDatabase)
                    ' This limits the query to 30 seconds. A timeout raises a SqlException, which
                    ' the Catch below wraps.
                    cmdNew.CommandTimeout = 30
                    ' The same parameter objects whose names were written into the WHERE text are
                    ' attached here, so every placeholder gets its value. ADO.NET lets a
                    ' SqlParameter sit in only one command's collection, so the caller passes new
                    ' parameter objects on each call.
                    cmdNew.Parameters.AddRange(aspParams)

                    ' Fill creates the "FreshStockType" table in the DataSet if it is absent, with
                    ' its columns even when no rows match. If the table already exists, the
                    ' fetched rows are added to it rather than replacing its contents.
                    Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                        ' Create and fill the data table
                        adpTable.Fill(dsDataSet, "FreshStockType")
                    End Using
                End Using

                ' Close the connection
                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that callers still see a
            ' ThreadAbortException and not a wrapped ApplicationException.
            Throw
        Catch Ex As Exception
            ' Every other failure, including the missing '@' check above, is wrapped with the
            ' original as InnerException. Every method in this group uses the same
            ' "clsDbFreshStockType.Fill" prefix, so the message text does not show which overload
            ' failed.
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the single row whose fldFreshStockTypeID equals the given value, on a connection this
    ''' method opens and closes itself. If no row has that ID, the table is still created or kept,
    ''' but no rows are added.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
     ByVal lngfldFreshStockTypeID As Long)

        Try
            Dim strSQL As String

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType] " & _
             "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

            ' Open a connection to the database and create a data adapter
            ' which is used to fill the table.
            Using cnDatabase As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opening before Fill keeps the connection under this method's control; the Using
                ' block below still closes and disposes it if Fill throws.
                cnDatabase.Open()
                Using cmdNew As New SqlClient.SqlCommand(strSQL, cnDatabase)
                    cmdNew.CommandTimeout = 30

                    ' AddWithValue infers the parameter's SQL type from the .NET type of the
                    ' value, here a Long.
                    cmdNew.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

                    Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                        ' Create and fill the data table
                        adpTable.Fill(dsDataSet, "FreshStockType")
                    End Using
                End Using

                ' Close the connection
                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same single-ID lookup as the Fill overload above, with the OrderByTerm result appended as
    ''' its ORDER BY clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal lngfldFreshStockTypeID As Long)

        Try
            Dim strSQL As String

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType] " & _
             "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID " & _
             "ORDER BY " & OrderByTerm(strOrderBy)

            ' Open a connection to the database and create a data adapter
            ' which is used to fill the table.
            Using cnDatabase As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' This connection belongs to this method alone and is never exposed to the caller.
                cnDatabase.Open()
                Using cmdNew As New SqlClient.SqlCommand(strSQL, cnDatabase)
                    cmdNew.CommandTimeout = 30

                    ' The name "@fldFreshStockTypeID" must match the placeholder written into the
                    ' WHERE clause above.
                    cmdNew.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

                    Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                        ' Create and fill the data table
                        adpTable.Fill(dsDataSet, "FreshStockType")
                    End Using
                End Using

                ' Close the connection
                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row using the caller's connection, which this method neither opens, closes nor
    ''' disposes. If the connection is closed, the adapter opens it for Fill and closes it
    ''' afterwards; if it is already open, it stays open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlClient.SqlConnection)

        Try
            Dim strSQL As String

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            ' The command is created without a transaction. If the caller's connection has a
            ' pending local transaction, SqlClient refuses to execute it, so such callers use the
            ' overloads that take a SqlTransaction.
            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdNew.CommandTimeout = 30

                ' Create and fill the data table
                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row, sorted by the OrderByTerm result, on the caller's connection; the
    ''' connection handling is the same as in the Fill overload above.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection)

        Try
            Dim strSQL As String

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType] " & _
             "ORDER BY " & OrderByTerm(strOrderBy)

            ' The ORDER BY text is already part of strSQL at this point, so this command differs
            ' from the unsorted one only in its SQL.
            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdNew.CommandTimeout = 30

                ' Create and fill the data table
                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Filters by SqlParameters on the caller's connection. Unlike FillLike, every term here uses
    ''' '=', even for string values, so a value such as "Chill%" matches only that literal text.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhereParams As New List(Of String)

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            For Each spParam In aspParams

                ' As in the other overloads, this error is caught and wrapped by the general Catch
                ' at the end of the method.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: a parameter "@fldFreshStockTypeID" gives "[fldFreshStockTypeID] =
                ' @fldFreshStockTypeID".
                lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhereParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhereParams.ToArray(), " AND ")
            End If

            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdNew.CommandTimeout = 30
                ' The parameters are attached only after the SQL text is complete, so their names
                ' and the placeholders always correspond one to one.
                cmdNew.Parameters.AddRange(aspParams)

                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    ' Create and fill the data table
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality-filtered and sorted load on the caller's connection; it combines the WHERE building
    ''' of the Fill overload above with an ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhereParams As New List(Of String)

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhereParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhereParams.ToArray(), " AND ")
            End If

            ' ORDER BY is appended after any WHERE clause because SQL requires that order. With no
            ' parameters, the SQL is just the SELECT followed by the ORDER BY.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)

                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    ' Create and fill the data table
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Filters by SqlParameters on the caller's connection, using LIKE for string values and '='
    ''' for all others, with no sort.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhereParams As New List(Of String)

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each parameter's own value decides its operator, so one call can mix LIKE and
                ' '=' terms.
                If TypeOf spParam.Value Is String Then
                    lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhereParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhereParams.ToArray(), " AND ")
            End If

            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdNew.CommandTimeout = 30
                ' The caller must not reuse these parameter objects on another command while they
                ' are still attached here.
                cmdNew.Parameters.AddRange(aspParams)

                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    ' Create and fill the data table
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Combines the LIKE or '=' filter with an ORDER BY, on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhereParams As New List(Of String)

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhereParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhereParams.ToArray(), " AND ")
            End If

            ' The OrderByTerm result follows the WHERE clause. With no parameters, all rows are
            ' returned in that order.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)

                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    ' Create and fill the data table
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Single-ID lookup on the caller's connection, with no transaction attached to the command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal lngfldFreshStockTypeID As Long)

        Try
            Dim strSQL As String

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType] " & _
             "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdNew.CommandTimeout = 30
                ' The parameter is created fresh on each call, so this overload does not share the
                ' reuse rule that applies to caller-supplied parameters.
                cmdNew.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

                ' Create and fill the data table
                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Single-ID lookup with an ORDER BY, on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal lngfldFreshStockTypeID As Long)

        Try
            Dim strSQL As String

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType] " & _
             "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID " & _
             "ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdNew.CommandTimeout = 30
                ' Binds the ID to the placeholder in the WHERE clause that precedes the ORDER BY.
                cmdNew.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

                ' Create and fill the data table
                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row on the caller's connection inside the caller's transaction. The transaction
    ''' must belong to scConnection, otherwise SqlClient raises an error when the command runs.
    ''' Committing or rolling back is left to the caller.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            Dim strSQL As String

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            ' Create a command to select the data
            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The command is enlisted in stTransaction through its constructor, so the SELECT
                ' runs within that transaction's scope and isolation.
                cmdNew.CommandTimeout = 30

                ' Create and fill the data table
                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row, sorted, inside the caller's transaction on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            Dim strSQL As String

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType] " & _
             "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a command to select the data
            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The same timeout applies here, even though the query runs inside the caller's
                ' transaction.
                cmdNew.CommandTimeout = 30

                ' Create and fill the data table
                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality-only parameter filter inside the caller's transaction; string values are matched
    ''' with '=' here, not LIKE.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhereParams As New List(Of String)

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name is taken from the parameter name, so "@fldFreshStockTypeActive"
                ' filters the fldFreshStockTypeActive column.
                lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhereParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhereParams.ToArray(), " AND ")
            End If

            ' Create a command to select the data
            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                ' The parameters are added to the command that is bound to the transaction, so the
                ' whole filtered SELECT runs under it.
                cmdNew.Parameters.AddRange(aspParams)

                ' Create and fill the data table
                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality-only parameter filter with an ORDER BY, inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhereParams As New List(Of String)

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhereParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhereParams.ToArray(), " AND ")
            End If

            ' The sort clause goes after the optional WHERE clause, as the SQL grammar requires.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a command to select the data
            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)

                ' Create and fill the data table
                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' LIKE-or-equality parameter filter inside the caller's transaction, with no sort.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhereParams As New List(Of String)

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values use LIKE, so any '%' or '_' inside them act as wildcards; all
                ' other values use '='.
                If TypeOf spParam.Value Is String Then
                    lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhereParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhereParams.ToArray(), " AND ")
            End If

            ' Create a command to select the data
            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)

                ' Create and fill the data table
                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' LIKE-or-equality parameter filter with an ORDER BY, inside the caller's transaction; it is
    ''' the most general overload in this group.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhereParams As New List(Of String)

            ' Define the SQL statement used to fill the "FreshStockType" data table
            strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
             "FROM [FreshStockType]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhereParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhereParams.ToArray(), " AND ")
            End If

            ' With no parameters, this gives every row in the order set by OrderByTerm.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a command to select the data
            Using cmdNew As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdNew.CommandTimeout = 30
                cmdNew.Parameters.AddRange(aspParams)

                ' Create and fill the data table
                Using adpTable As New SqlClient.SqlDataAdapter(cmdNew)
                    adpTable.Fill(dsDataSet, "FreshStockType")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' Rethrown unwrapped, like the thread-abort handling in every other overload.
            Throw
        Catch Ex As Exception
            ' The caller's transaction is left untouched by the failure; deciding whether to roll
            ' it back is up to the caller.
            Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & Ex.Message, Ex)
        End Try

    End Sub

#End Region

End Class
