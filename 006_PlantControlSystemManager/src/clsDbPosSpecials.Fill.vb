Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosSpecials
#Region "Fill Methods"
#Region "Fill Like Sort"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to fill</param>
        ''' <param name="strOrderBy">SQL Order By clause</param>
        ''' <param name="aspParams">Array of SQL Parameters</param>
        ''' <remarks>Builds the WHERE clause based on the passed in parameters.
        ''' <para>Since this function performs a LIKE comparison on any String types, you can use wildcard characters in your SQL parameters. Any parameter that evaluates to a string will perform a LIKE comparison. '*' does not work as a wildcard in a LIKE compare, use "%" instead.</para>
        ''' <para>Passing in a parameter Value of Nothing is not supported and will throw an ApplicationException. To compare a null/nothing database value, you must set your SqlParameter value to DBNull.Value.</para>
        ''' <para>SQL Parameters prevent Sql Injection attacks from the database and increase database performance by promoting query plan reuse within the database.</para>
        ''' <para>The parameter name should match the actual column name in the PosSpecials DB Table, but can be named anything.</para>
        ''' <example>clsDbPosSpecials.FillLikeSort(dsPosSpecials, "SpecialName", New SqlParameter("@SpecialName", SqlDbType.VarChar, 10))</example>
        ''' </remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
                ' Reads on a connection of its own, with LIKE for string values and "=" for all
                ' others. Each parameter name must start with '@' and, without it, name a
                ' PosSpecials column. Otherwise the query fails or the method throws.
                Try
                        Dim strSql As String
                        Dim spCurParam As SqlParameter
                        Dim alWhereClauses As New System.Collections.Generic.List(Of String)

                        'Build the beginning of the Sql Select statement with all columns and the From clause
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        'Add the Where Criteria by iterating through the passed in Parameters
                        For Each spCurParam In aspParams
                                'Add the Where clause elements to the array list
                                If Not spCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                                If TypeOf spCurParam.Value Is String Then
                                        ' A parameter whose Value is a .NET String becomes a LIKE
                                        ' test, so % and _ inside the value act as wildcards. The
                                        ' column name is the parameter name with '@' trimmed from
                                        ' both ends. For example, "@SpecialName" with the value
                                        ' "A%" gives "[SpecialName] LIKE @SpecialName", which
                                        ' matches every name that starts with A.
                                        alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] LIKE " & spCurParam.ParameterName)
                                Else
                                        ' Every other value gets an exact "=" test, including
                                        ' DBNull.Value, numbers, Booleans, Guids and SqlTypes
                                        ' values such as SqlString, because only a .NET String
                                        ' passes the TypeOf check above.
                                        alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)
                                End If
                        Next spCurParam

                        'Add the Where clause to the Sql statement
                        If alWhereClauses.Count > 0 Then
                                ' The clauses are joined with AND, so a row must satisfy every
                                ' parameter. With no parameters the WHERE is left out and the
                                ' whole table is read. For example, "@SpecialName" = "A%" and
                                ' "@SpecialEnabled" = True give "WHERE [SpecialName] LIKE
                                ' @SpecialName AND [SpecialEnabled] = @SpecialEnabled".
                                strSql &= " WHERE " & String.Join(" AND ", alWhereClauses.ToArray())
                        End If

                        'Add the order by clause to the statement
                        strSql = String.Concat(strSql, " ORDER BY ", OrderByTerm(strOrderBy))

                        ' The connection is opened here and disposed by the Using block on every
                        ' path, including when Fill throws. The connection string is read from
                        ' modGlobals.Connection.PcsConnectionString on each call.
                        Using cnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                                cnSelect.Open()
                                Using cmSelect As New SqlCommand(strSql, cnSelect)
                                        ' The time-out is in seconds. A query that runs longer
                                        ' raises a SqlException, which the catch below wraps.
                                        cmSelect.CommandTimeout = 30
                                        ' AddRange attaches the caller's own SqlParameter objects
                                        ' to this command rather than copies. A SqlParameter can
                                        ' belong to only one parameter collection, so the same
                                        ' instances cannot be added to another command while they
                                        ' are held here. Each name in the SQL text was built from
                                        ' one of these parameters, so every placeholder has a
                                        ' matching value.
                                        cmSelect.Parameters.AddRange(aspParams)
                                        Using daAdapter As New SqlDataAdapter(cmSelect)
                                                ' Fill appends rows to the data set table named
                                                ' "PosSpecials" and creates that table if it is
                                                ' missing. Rows already in the table are kept.
                                                ' Filling the same data set twice therefore doubles
                                                ' the rows, unless the table has a primary key, in
                                                ' which case rows with matching keys are refreshed
                                                ' instead.
                                                daAdapter.Fill(dsDataSet, "PosSpecials")
                                        End Using
                                End Using
                                ' This line runs only on success. When an exception is thrown,
                                ' disposal at End Using closes the connection instead.
                                cnSelect.Close()
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        ' A thread abort is rethrown unchanged so that the general handler below
                        ' does not turn it into an ApplicationException.
                        Throw
                Catch exp As Exception
                        ' The original error is kept as the InnerException, and its message is
                        ' appended after the prefix. This catch also wraps the
                        ' ApplicationException thrown for a parameter name without '@'. That
                        ' message therefore reaches the caller as the InnerException of a second
                        ' ApplicationException.
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill DataSet by ID"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table.</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="guidSpecialID">The SpecialID to search for</param>
        ''' <remarks></remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal guidSpecialID As System.Guid)
                ' Looks up rows with the given SpecialID on a connection of its own. An ID with no
                ' matching row adds no rows, and no error is raised.
                Try
                        'Build the Sql statement with the parameter embedded
                        Dim strSql As String
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"

                        Using cnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                                cnSelect.Open()
                                Using cmSelect As New SqlCommand(strSql, cnSelect)
                                        cmSelect.CommandTimeout = 30
                                        ' Passing a Guid to AddWithValue sends the id as a
                                        ' uniqueidentifier value, so no string conversion takes
                                        ' place on either side.
                                        cmSelect.Parameters.AddWithValue("@SpecialID", guidSpecialID)
                                        Using daAdapter As New SqlDataAdapter(cmSelect)
                                                daAdapter.Fill(dsDataSet, "PosSpecials")
                                        End Using
                                End Using
                                ' This line runs only on success. When an exception is thrown, End
                                ' Using disposes and closes the connection.
                                cnSelect.Close()
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        ' The wrapped exception keeps the original as its InnerException. The
                        ' message prefix names Fill for every overload, so use the stack trace to
                        ' tell which overload failed.
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill Sort"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="strOrderBy">SQL Order By clause</param>
        ''' <param name="guidSpecialID">The SpecialID to search for</param>
        ''' <remarks>You can add sql order by clauses</remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal guidSpecialID As System.Guid)
                ' Same lookup by SpecialID on a connection of its own, with strOrderBy added after
                ' the WHERE clause.
                Try
                        'Build the Sql statement with the parameter embedded
                        Dim strSql As String
                        ' ORDER BY must follow WHERE in SQL Server syntax, so strOrderBy is
                        ' appended last.
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID ORDER BY " & OrderByTerm(strOrderBy)

                        ' A new connection is opened for each call and disposed on every path by
                        ' the Using block.
                        Using cnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                                cnSelect.Open()
                                Using cmSelect As New SqlCommand(strSql, cnSelect)
                                        cmSelect.CommandTimeout = 30
                                        cmSelect.Parameters.AddWithValue("@SpecialID", guidSpecialID)
                                        Using daAdapter As New SqlDataAdapter(cmSelect)
                                                daAdapter.Fill(dsDataSet, "PosSpecials")
                                        End Using
                                End Using
                                cnSelect.Close()
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill DataSet by Connection"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table.</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <remarks></remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
                ' Reads every row on the caller's connection. The connection is left in the state
                ' it was found, because SqlDataAdapter.Fill opens a closed connection only for the
                ' call and does not close one that was already open.
                Try
                        'Build the Sql statement
                        Dim strSql As String
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        ' SqlClient rejects a command that has no transaction if this connection
                        ' has a pending local transaction. Callers inside a transaction must use
                        ' the overloads that take one.
                        Using cmSelect As New SqlCommand(strSql, scConnection)
                                cmSelect.CommandTimeout = 30
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill Sort by Connection"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="strOrderBy">SQL Order By clause</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <remarks>You can add sql order by clauses</remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
                ' Reads every row on the caller's connection, sorted by strOrderBy.
                Try
                        'Build the Sql statement
                        Dim strSql As String
                        ' strOrderBy may list several columns separated by commas, for example
                        ' "SpecialEnabled DESC, SpecialName".
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] ORDER BY " & OrderByTerm(strOrderBy)

                        Using cmSelect As New SqlCommand(strSql, scConnection)
                                cmSelect.CommandTimeout = 30
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill by Parameters"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to fill</param>
        ''' <param name="scConnection">The database connection to use while executing this command</param>
        ''' <param name="aspParams">Array of SQL parameters.</param>
        ''' <remarks>Builds the WHERE clause based on the passed in parameters</remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
                ' Reads on the caller's connection with exact matches only. The connection is
                ' never opened or closed here: SqlDataAdapter.Fill opens a closed connection for
                ' the call and closes it again, and leaves an open one open. An empty parameter
                ' list reads every row.
                Try
                        Dim strSql As String
                        Dim spCurParam As SqlParameter
                        Dim alWhereClauses As New System.Collections.Generic.List(Of String)

                        'Build the beginning of the Sql Select statement with all columns and the From clause
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        'Add the Where Criteria by iterating through the passed in Parameters
                        For Each spCurParam In aspParams
                                'Add the Where clause elements to the array list
                                If Not spCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                                ' In this variant every value, strings included, gets "=". A '%'
                                ' in a string value is therefore compared as a plain character,
                                ' not a wildcard. For example, "@SpecialName" = "A%" matches only
                                ' a name that is literally A%.
                                alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)
                        Next spCurParam

                        'Add the Where clause to the Sql statement
                        If alWhereClauses.Count > 0 Then
                                strSql &= " WHERE " & String.Join(" AND ", alWhereClauses.ToArray())
                        End If

                        Using cmSelect As New SqlCommand(strSql, scConnection)
                                cmSelect.CommandTimeout = 30
                                ' The caller's SqlParameter objects are attached to this command.
                                ' The same instances cannot be added to a second command's
                                ' collection while they are held here.
                                cmSelect.Parameters.AddRange(aspParams)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill Sort by Parameters"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to fill</param>
        ''' <param name="strOrderBy">SQL Order By clause</param>
        ''' <param name="scConnection">The database connection to use while executing this command</param>
        ''' <param name="aspParams">Array of SQL parameters.</param>
        ''' <remarks>Builds the WHERE clause based on the passed in parameters</remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
                ' Exact-match read on the caller's connection, sorted by strOrderBy. The WHERE
                ' clause is completed before ORDER BY is appended, because SQL Server requires
                ' that order.
                Try
                        Dim strSql As String
                        Dim spCurParam As SqlParameter
                        Dim alWhereClauses As New System.Collections.Generic.List(Of String)

                        'Build the beginning of the Sql Select statement with all columns and the From clause
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        'Add the Where Criteria by iterating through the passed in Parameters
                        For Each spCurParam In aspParams
                                'Add the Where clause elements to the array list
                                If Not spCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                                ' The column is the parameter name without its '@'. For example,
                                ' "@SpecialEnabled" = True gives "[SpecialEnabled] =
                                ' @SpecialEnabled".
                                alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)
                        Next spCurParam

                        'Add the Where clause to the Sql statement
                        If alWhereClauses.Count > 0 Then
                                strSql &= " WHERE " & String.Join(" AND ", alWhereClauses.ToArray())
                        End If

                        'Add the order by clause to the statement
                        strSql = String.Concat(strSql, " ORDER BY ", OrderByTerm(strOrderBy))

                        Using cmSelect As New SqlCommand(strSql, scConnection)
                                cmSelect.CommandTimeout = 30
                                ' These parameter objects stay attached to this command's
                                ' collection. Build new SqlParameter instances for a later call on
                                ' another command.
                                cmSelect.Parameters.AddRange(aspParams)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill Like"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to fill</param>
        ''' <param name="scConnection">The database connection to use while executing this command</param>
        ''' <param name="aspParams">Array of SQL Parameters</param>
        ''' <remarks>Builds the WHERE clause based on the passed in parameters.
        ''' <para>Since this function performs a LIKE comparison on any String types, you can use wildcard characters in your SQL parameters. Any parameter that evaluates to a string will perform a LIKE comparison. '*' does not work as a wildcard in a LIKE compare, use "%" instead.</para>
        ''' <para>Passing in a parameter Value of Nothing is not supported and will throw an ApplicationException. To compare a null/nothing database value, you must set your SqlParameter value to DBNull.Value.</para>
        ''' <para>SQL Parameters prevent Sql Injection attacks from the database and increase database performance by promoting query plan reuse within the database.</para>
        ''' <para>The parameter name should match the actual column name in the PosSpecials DB Table, but can be named anything.</para>
        ''' <example>clsDbPosSpecials.FillLike(dsPosSpecials, scConnection, New SqlParameter("@SpecialName", SqlDbType.VarChar, 10))</example>
        ''' </remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
                ' Reads on the caller's connection, with LIKE for string values and "=" for all
                ' other values. The connection is neither opened nor closed here beyond what
                ' SqlDataAdapter.Fill itself does for a closed connection.
                Try
                        Dim strSql As String
                        Dim spCurParam As SqlParameter
                        Dim alWhereClauses As New System.Collections.Generic.List(Of String)

                        'Build the beginning of the Sql Select statement with all columns and the From clause
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        'Add the Where Criteria by iterating through the passed in Parameters
                        For Each spCurParam In aspParams
                                'Add the Where clause elements to the array list
                                If Not spCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                                ' Only a .NET String value selects LIKE. To force an exact match
                                ' on a text column, pass a value that is not a String, such as a
                                ' SqlString.
                                If TypeOf spCurParam.Value Is String Then
                                        alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] LIKE " & spCurParam.ParameterName)
                                Else
                                        alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)
                                End If
                        Next spCurParam

                        'Add the Where clause to the Sql statement
                        If alWhereClauses.Count > 0 Then
                                strSql &= " WHERE " & String.Join(" AND ", alWhereClauses.ToArray())
                        End If

                        Using cmSelect As New SqlCommand(strSql, scConnection)
                                cmSelect.CommandTimeout = 30
                                cmSelect.Parameters.AddRange(aspParams)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill Like Sort by Connection"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="strOrderBy">SQL Order By clause</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <param name="aspParams">Array of SQL Parameters</param>
        ''' <remarks>Builds the WHERE clause based on the passed in parameters.
        ''' <para>Since this function performs a LIKE comparison on any String types, you can use wildcard characters in your SQL parameters. Any parameter that evaluates to a string will perform a LIKE comparison. '*' does not work as a wildcard in a LIKE compare, use "%" instead.</para>
        ''' <para>Passing in a parameter Value of Nothing is not supported and will throw an ApplicationException. To compare a null/nothing database value, you must set your SqlParameter value to DBNull.Value.</para>
        ''' <para>SQL Parameters prevent Sql Injection attacks from the database and increase database performance by promoting query plan reuse within the database.</para>
        ''' <para>The parameter name should match the actual column name in the PosSpecials DB Table, but can be named anything.</para>
        ''' <example>clsDbPosSpecials.FillLikeSort(dsPosSpecials, "SpecialName", scConnection, New SqlParameter("@SpecialName", SqlDbType.VarChar, 10))</example>
        ''' </remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
                ' Reads on the caller's connection with LIKE for string values and "=" for the
                ' rest, sorted by strOrderBy.
                Try
                        Dim strSql As String
                        Dim spCurParam As SqlParameter
                        Dim alWhereClauses As New System.Collections.Generic.List(Of String)

                        'Build the beginning of the Sql Select statement with all columns and the From clause
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        'Add the Where Criteria by iterating through the passed in Parameters
                        For Each spCurParam In aspParams
                                'Add the Where clause elements to the array list
                                If Not spCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                                ' For example, "@SpecialName" = "%Combo%" gives "[SpecialName]
                                ' LIKE @SpecialName", which matches any name containing Combo.
                                If TypeOf spCurParam.Value Is String Then
                                        alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] LIKE " & spCurParam.ParameterName)
                                Else
                                        alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)
                                End If
                        Next spCurParam

                        'Add the Where clause to the Sql statement
                        If alWhereClauses.Count > 0 Then
                                strSql &= " WHERE " & String.Join(" AND ", alWhereClauses.ToArray())
                        End If

                        'Add the order by clause to the statement
                        strSql = String.Concat(strSql, " ORDER BY ", OrderByTerm(strOrderBy))

                        Using cmSelect As New SqlCommand(strSql, scConnection)
                                cmSelect.CommandTimeout = 30
                                cmSelect.Parameters.AddRange(aspParams)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill by ID using Connection"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table.</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <param name="guidSpecialID">The SpecialID to search for</param>
        ''' <remarks></remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal guidSpecialID As System.Guid)
                ' Looks up rows by SpecialID on the caller's connection, which is left in the
                ' state it was found. If the connection has a pending local transaction, use the
                ' overload that takes the transaction, because SqlClient rejects this command
                ' otherwise.
                Try
                        'Build the Sql statement with the parameter embedded
                        Dim strSql As String
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"

                        Using cmSelect As New SqlCommand(strSql, scConnection)
                                cmSelect.CommandTimeout = 30
                                ' The id is sent as a typed uniqueidentifier parameter, and the
                                ' statement text stays the same for every id.
                                cmSelect.Parameters.AddWithValue("@SpecialID", guidSpecialID)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using

                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill Sort by ID using Connection"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table.</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="strOrderBy">SQL Order By clause</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <param name="guidSpecialID">The SpecialID to search for</param>
        ''' <remarks>You can add sql order by clauses</remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidSpecialID As System.Guid)
                ' Lookup by SpecialID on the caller's connection, sorted by strOrderBy.
                Try
                        'Build the Sql statement with the parameter embedded
                        Dim strSql As String
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID ORDER BY " & OrderByTerm(strOrderBy)

                        Using cmSelect As New SqlCommand(strSql, scConnection)
                                cmSelect.CommandTimeout = 30
                                cmSelect.Parameters.AddWithValue("@SpecialID", guidSpecialID)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using

                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill using Transaction"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <param name="stTransaction">The SQL Transaction to use when querying the database</param>
        ''' <remarks></remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
                ' Reads every row inside the caller's transaction. The transaction must belong to
                ' scConnection, because SqlClient rejects a command whose transaction comes from
                ' another connection.
                Try
                        'Build the Sql statement
                        Dim strSql As String
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        ' Running inside the transaction lets this read see rows written earlier
                        ' in the same transaction that are not yet committed. Disposing the
                        ' command and adapter leaves both the connection and the transaction open.
                        Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                                cmSelect.CommandTimeout = 30
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill Order By using Transaction"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="strOrderBy">SQL Order By clause</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <param name="stTransaction">The SQL Transaction to use when querying the database</param>
        ''' <remarks>You can add sql order by clauses</remarks>
        Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
                ' Reads every row inside the caller's transaction, sorted by strOrderBy.
                Try
                        Dim strSql As String
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] ORDER BY " & OrderByTerm(strOrderBy)

                        Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                                cmSelect.CommandTimeout = 30
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill by Parameters using Transaction"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to fill</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <param name="stTransaction">The SQL Transaction to use when querying the database</param>
        ''' <param name="aspParams">Array of SQL parameters.</param>
        ''' <remarks>Builds the WHERE clause based on the passed in parameters</remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
                ' Exact-match read inside the caller's transaction. Every value, strings included,
                ' gets "=", and the conditions are joined with AND. An empty parameter list reads
                ' every row.
                Try
                        Dim strSql As String
                        Dim spCurParam As SqlParameter
                        Dim alWhereClauses As New System.Collections.Generic.List(Of String)

                        'Build the beginning of the Sql Select statement with all columns and the From clause
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        'Add the Where Criteria by iterating through the passed in Parameters
                        For Each spCurParam In aspParams
                                'Add the Where clause elements to the array list
                                If Not spCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                                alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)
                        Next spCurParam

                        'Add the Where clause to the Sql statement
                        If alWhereClauses.Count > 0 Then
                                strSql &= " WHERE " & String.Join(" AND ", alWhereClauses.ToArray())
                        End If

                        ' The command is bound to both the connection and its transaction. A
                        ' connection with a pending transaction rejects commands that lack it.
                        Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                                cmSelect.CommandTimeout = 30
                                cmSelect.Parameters.AddRange(aspParams)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using

                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill Order By by Parameters using Transaction"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="strOrderBy">SQL Order By clause</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <param name="stTransaction">The SQL Transaction to use when querying the database</param>
        ''' <param name="aspParams">Array of SQL parameters.</param>
        ''' <remarks>Builds the WHERE clause based on the passed in parameters</remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
                ' Exact-match read inside the caller's transaction, sorted by strOrderBy. The
                ' WHERE clause is built before ORDER BY is appended.
                Try
                        Dim strSql As String
                        Dim spCurParam As SqlParameter
                        Dim alWhereClauses As New System.Collections.Generic.List(Of String)

                        'Build the beginning of the Sql Select statement with all columns and the From clause
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        'Add the Where Criteria by iterating through the passed in Parameters
                        For Each spCurParam In aspParams
                                'Add the Where clause elements to the array list
                                If Not spCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                                ' For example, "@SpecialID" holding a Guid gives "[SpecialID] =
                                ' @SpecialID".
                                alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)
                        Next spCurParam

                        'Add the Where clause to the Sql statement
                        If alWhereClauses.Count > 0 Then
                                strSql &= " WHERE " & String.Join(" AND ", alWhereClauses.ToArray())
                        End If

                        'Add the order by clause to the statement
                        strSql = String.Concat(strSql, " ORDER BY ", OrderByTerm(strOrderBy))

                        Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                                cmSelect.CommandTimeout = 30
                                cmSelect.Parameters.AddRange(aspParams)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using

                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill Like using Transaction"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to fill</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <param name="stTransaction">The SQL Transaction to use when querying the database</param>
        ''' <param name="aspParams">Array of SQL Parameters</param>
        ''' <remarks>Builds the WHERE clause based on the passed in parameters.
        ''' <para>Since this function performs a LIKE comparison on any String types, you can use wildcard characters in your SQL parameters. Any parameter that evaluates to a string will perform a LIKE comparison. '*' does not work as a wildcard in a LIKE compare, use "%" instead.</para>
        ''' <para>Passing in a parameter Value of Nothing is not supported and will throw an ApplicationException. To compare a null/nothing database value, you must set your SqlParameter value to DBNull.Value.</para>
        ''' <para>SQL Parameters prevent Sql Injection attacks from the database and increase database performance by promoting query plan reuse within the database.</para>
        ''' <para>The parameter name should match the actual column name in the PosSpecials DB Table, but can be named anything.</para>
        ''' <example>clsDbPosSpecials.FillLike(dsPosSpecials, scConnection, stTransaction, New SqlParameter("@SpecialName", SqlDbType.VarChar, 10))</example>
        ''' </remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
                ' Read inside the caller's transaction, with LIKE for string values and "=" for
                ' all others. Wildcards use %, not *.
                Try
                        Dim strSql As String
                        Dim spCurParam As SqlParameter
                        Dim alWhereClauses As New System.Collections.Generic.List(Of String)

                        'Build the beginning of the Sql Select statement with all columns and the From clause
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        'Add the Where Criteria by iterating through the passed in Parameters
                        For Each spCurParam In aspParams
                                'Add the Where clause elements to the array list
                                If Not spCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                                ' Only a .NET String value selects LIKE. DBNull.Value and
                                ' non-string values fall to "=".
                                If TypeOf spCurParam.Value Is String Then
                                        alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] LIKE " & spCurParam.ParameterName)
                                Else
                                        alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)
                                End If
                        Next spCurParam

                        'Add the Where clause to the Sql statement
                        If alWhereClauses.Count > 0 Then
                                strSql &= " WHERE " & String.Join(" AND ", alWhereClauses.ToArray())
                        End If

                        Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                                cmSelect.CommandTimeout = 30
                                ' The caller's parameter objects become part of this command's
                                ' collection and cannot be added to another command while held
                                ' here.
                                cmSelect.Parameters.AddRange(aspParams)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using

                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill Like Sort using Transaction"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="strOrderBy">SQL Order By clause</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <param name="stTransaction">The SQL Transaction to use when querying the database</param>
        ''' <param name="aspParams">Array of SQL Parameters</param>
        ''' <remarks>Builds the WHERE clause based on the passed in parameters.
        ''' <para>Since this function performs a LIKE comparison on any String types, you can use wildcard characters in your SQL parameters. Any parameter that evaluates to a string will perform a LIKE comparison. '*' does not work as a wildcard in a LIKE compare, use "%" instead.</para>
        ''' <para>Passing in a parameter Value of Nothing is not supported and will throw an ApplicationException. To compare a null/nothing database value, you must set your SqlParameter value to DBNull.Value.</para>
        ''' <para>SQL Parameters prevent Sql Injection attacks from the database and increase database performance by promoting query plan reuse within the database.</para>
        ''' <para>The parameter name should match the actual column name in the PosSpecials DB Table, but can be named anything.</para>
        ''' <example>clsDbPosSpecials.FillLikeSort(dsPosSpecials, "SpecialName", scConnection, stTransaction, New SqlParameter("@SpecialName", SqlDbType.VarChar, 10))</example>
        ''' </remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
                ' Read inside the caller's transaction, with LIKE for string values, sorted by
                ' strOrderBy.
                Try
                        Dim strSql As String
                        Dim spCurParam As SqlParameter
                        Dim alWhereClauses As New System.Collections.Generic.List(Of String)

                        'Build the beginning of the Sql Select statement with all columns and the From clause
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

                        'Add the Where Criteria by iterating through the passed in Parameters
                        For Each spCurParam In aspParams
                                'Add the Where clause elements to the array list
                                If Not spCurParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                                If TypeOf spCurParam.Value Is String Then
                                        alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] LIKE " & spCurParam.ParameterName)
                                Else
                                        alWhereClauses.Add("[" & spCurParam.ParameterName.Trim("@"c) & "] = " & spCurParam.ParameterName)
                                End If
                        Next spCurParam

                        'Add the Where clause to the Sql statement
                        If alWhereClauses.Count > 0 Then
                                ' All conditions must hold, because they are joined with AND. With
                                ' no parameters the query reads every row, sorted.
                                strSql &= " WHERE " & String.Join(" AND ", alWhereClauses.ToArray())
                        End If

                        'Add the order by clause to the statement
                        strSql = String.Concat(strSql, " ORDER BY ", OrderByTerm(strOrderBy))

                        Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                                cmSelect.CommandTimeout = 30
                                cmSelect.Parameters.AddRange(aspParams)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using

                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region

#Region "Fill by ID using Transaction"
        ''' <summary>Fills a DataSet with data from the "<see cref="clsDbPosSpecials">PosSpecials</see>" DB Table</summary>
        ''' <param name="dsDataSet">The DataSet to Fill</param>
        ''' <param name="scConnection">The connection to use when filling the DataSet</param>
        ''' <param name="stTransaction">The SQL Transaction to use when querying the database</param>
        ''' <param name="guidSpecialID">The SpecialID to search for</param>
        ''' <remarks></remarks>
        ''' <exception cref="System.ApplicationException"/>
        Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialID As System.Guid)
                ' Looks up rows by SpecialID inside the caller's transaction. The transaction must
                ' belong to scConnection. An id with no matching row adds no rows.
                Try
                        Dim strSql As String
                        strSql = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"

                        Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                                cmSelect.CommandTimeout = 30
                                ' Passing a Guid to AddWithValue gives a uniqueidentifier
                                ' parameter.
                                cmSelect.Parameters.AddWithValue("@SpecialID", guidSpecialID)
                                Using daAdapter As New SqlDataAdapter(cmSelect)
                                        ' Rows are appended to any rows already in the
                                        ' "PosSpecials" table of the data set, unless that table
                                        ' has a primary key, in which case matching rows are
                                        ' refreshed.
                                        daAdapter.Fill(dsDataSet, "PosSpecials")
                                End Using
                        End Using
                Catch exp As System.Threading.ThreadAbortException
                        Throw
                Catch exp As Exception
                        Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & exp.Message, exp)
                End Try
        End Sub
#End Region
#End Region

End Class
