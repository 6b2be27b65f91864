Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductType

    ''' <summary>
    ''' Checks that an ORDER BY clause holds only column names, sort directions and separators
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause without the ORDER BY command</param>
    ''' <remarks></remarks>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' Nothing passes this check without complaint. The pattern allows only a comma-separated
        ' list of column names, each optionally followed by ASC or DESC, so "[fldProductTypeOrder]
        ' DESC, fldProductTypeID" passes, while anything with quotes, semicolons, parentheses,
        ' hyphens or further words is rejected. An empty string also passes. Column names are not
        ' checked against the table here, so an unknown column still fails later, when the query
        ' runs.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller runs this inside its Try block, so the caller receives this
            ' ArgumentException wrapped in an ApplicationException.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub


    ''' <summary>
    ''' Obtains a data row from database
    ''' </summary>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <param name="aspParams">SQL parameters (Example... New SqlClient.SqlParameter("@fldOrderID", 100)</param>
    ''' <returns>clsDbProductType.clsDrProductType or nothing</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrProductType

        ' This stays Nothing when no row matches. Callers must test for Nothing and not expect an
        ' exception.
        Dim drData As clsDrProductType = Nothing

        Try

            Dim strSqlCmd As String
            ' Holds one "[column] = @column" condition per parameter. An empty ParamArray leaves
            ' the list empty, so there is no WHERE clause and every row in the table qualifies.
            Dim lstParams As New Generic.List(Of String)

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            'Add parameters, if any
            For Each spParam As SqlClient.SqlParameter In aspParams
                '---------------------------------
                'Check param has leading '@'
                '---------------------------------
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The column name is taken from the parameter name. The parameter name must
                    ' therefore be "@" followed by the exact column name, such as
                    ' "@fldProductTypeActive". This exception is raised inside the Try, so callers
                    ' get it wrapped a second time by the general handler below.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Add bracketed field name, equals char, and param name
                '(Example... "[ColumnName] = @ColumnName")
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'If params found, add them to the sql statement
            If lstParams.Count > 0 Then
                ' The conditions are combined with AND, so a row must match every parameter. For
                ' example, two parameters "@fldProductTypeActive" and "@fldProductTypeOrder"
                ' produce "WHERE [fldProductTypeActive] = @fldProductTypeActive AND
                ' [fldProductTypeOrder] = @fldProductTypeOrder".
                strSqlCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            ' If stTransaction is set, it must belong to scConnection and the connection must
            ' already be open. Otherwise the command fails when executed.
            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                ' The timeout is in seconds. If it runs out, a SqlException is raised and the
                ' handler below wraps it.
                scCommand.CommandTimeout = 30

                'Add parameters, if any
                scCommand.Parameters.AddRange(aspParams)

                ' The parameter objects go into this command's collection. A SqlParameter that
                ' already belongs to another command's collection cannot be added, so callers need
                ' new parameter objects for each call.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    Using dtData As New clsDtProductType

                        ' Fill opens a closed connection and closes it again afterwards. A
                        ' connection that is already open, which is the case whenever a
                        ' transaction is used, is left open.
                        sdAdapter.Fill(dtData)
                        ' With no ORDER BY, SQL Server does not define which row comes first. When
                        ' more than one row matches, the row returned here is not predictable. The
                        ' cast relies on clsDtProductType creating clsDrProductType rows.
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrProductType)

                    End Using
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            ' ThreadAbortException is caught first and rethrown unchanged so that it does not get
            ' wrapped. Every other failure is wrapped with this method's name, and the original is
            ' kept as InnerException. This includes SQL errors, timeouts and the parameter-name
            ' check above.
            Throw New ApplicationException( _
                "clsDbProductType.GetDataRow: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        ' The row is still a row of the table built above, not a standalone object.
        Return drData

    End Function


    ''' <summary>
    ''' Obtains a data row from database, matching string values by pattern
    ''' </summary>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <param name="aspParams">SQL parameters (Example... New SqlClient.SqlParameter("@fldOrderID", 100)</param>
    ''' <returns>clsDbProductType.clsDrProductType or nothing</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRowLike( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrProductType

        ' Same contract as GetDataRow: the result is Nothing when nothing matches, and it is the
        ' first row in an undefined order when several rows match.
        Dim drData As clsDrProductType = Nothing

        Try

            ' The SQL text is built the same way as in GetDataRow. Only the comparison operator
            ' depends on the type of the value.
            Dim strSqlCmd As String
            Dim lstParams As New Generic.List(Of String)

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            'Add parameters, if any
            For Each spParam As SqlClient.SqlParameter In aspParams
                '---------------------------------
                'Check param has leading '@'
                '---------------------------------
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Add bracketed field name, equals char, and param name
                '(Example... "[ColumnName] = @ColumnName")
                If TypeOf spParam.Value Is String Then
                    ' Only values whose runtime type is String are compared with LIKE. Callers
                    ' must include % or _ wildcards themselves. "Mix%" matches descriptions that
                    ' start with "Mix", while "Mix" alone matches only that exact text. A literal
                    ' % or _ in the value also acts as a wildcard.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every other value is compared with "=", including Integer, Boolean, Nothing
                    ' and DBNull. A DBNull value gives "= NULL", which matches no row under SQL
                    ' Server's default ANSI_NULLS setting.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'If params found, add them to the sql statement
            If lstParams.Count > 0 Then
                ' Mixed conditions are joined with AND. For example, a String value and a Boolean
                ' value give "[fldProductTypeDescription] LIKE @fldProductTypeDescription AND
                ' [fldProductTypeActive] = @fldProductTypeActive".
                strSqlCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                ' The timeout is in seconds, as in GetDataRow.
                scCommand.CommandTimeout = 30

                'Add parameters, if any
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    Using dtData As New clsDtProductType

                        sdAdapter.Fill(dtData)
                        ' As in GetDataRow, the caller gets the first row or Nothing.
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrProductType)

                    End Using
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            ' Failures here are wrapped under the "GetDataRow" label, so that text in an error
            ' message does not tell this method apart from GetDataRow.
            Throw New ApplicationException( _
                "clsDbProductType.GetDataRow: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return drData

    End Function


    ''' <summary>
    ''' Obtains a data row from database using the primary key
    ''' </summary>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <returns>clsDbProductType.clsDrProductType or nothing</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal intfldProductTypeID As Integer) _
            As clsDrProductType

        ' The result is Nothing when no row has this identifier.
        Dim drData As clsDrProductType = Nothing

        Try

            Dim strSqlCmd As String

            ' The identifier is passed as a parameter and never concatenated into the SQL text.
            ' Any Integer is accepted, and zero or a negative value simply finds no row.
            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType] " & _
                "WHERE [fldProductTypeID] = @fldProductTypeID"

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer, so the parameter is sent as
                ' int.
                scCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    Using dtData As New clsDtProductType

                        sdAdapter.Fill(dtData)
                        ' If the identifier is not unique in the table, the first row of an
                        ' unordered result is returned.
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrProductType)

                    End Using
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataRow: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return drData

    End Function


    ''' <summary>
    ''' Obtains all records from table
    ''' </summary>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <returns>clsDbProductType.clsDtProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction) _
            As clsDtProductType

        ' This is assigned only inside the Try. Any failure leaves the method by an exception, so
        ' the Return is reached only after Fill has run.
        Dim dtData As clsDtProductType

        Try

            Dim strSqlCmd As String

            ' There is no WHERE and no ORDER BY, so every row comes back in an order SQL Server
            ' does not define.
            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dtData = New clsDtProductType
                    ' An empty table returns an empty clsDtProductType, not Nothing.
                    sdAdapter.Fill(dtData)

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        ' The caller owns the returned table and is responsible for disposing of it.
        Return dtData

    End Function


    ''' <summary>
    ''' Obtains all records from table
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause without the ORDER BY command (ex. FieldName DESC... etc)</param>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <returns>clsDbProductType.clsDtProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction) _
            As clsDtProductType

        Dim dtData As clsDtProductType

        Try

            Dim strSqlCmd As String

            ' This check runs before any SQL text is built, so a rejected clause never reaches the
            ' server. When strOrderBy is Nothing or empty, the check passes and the rows are left
            ' unsorted.
            CheckOrderBy(strOrderBy)

            ' strOrderBy is inserted as text. Only CheckOrderBy limits what it may contain.
            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dtData = New clsDtProductType
                    sdAdapter.Fill(dtData)

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Obtains records from table matching a WHERE condition
    ''' </summary>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <param name="aspParams">SQL parameters (Example... New SqlClient.SqlParameter("@fldOrderID", 100)</param>
    ''' <returns>clsDbProductType.clsDtProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtProductType

        Dim dtData As clsDtProductType

        Try

            Dim strSqlCmd As String
            ' An empty ParamArray returns the whole table, the same as the overload with no
            ' parameters.
            Dim lstParams As New Generic.List(Of String)

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            'Add parameters, if any
            For Each spParam As SqlClient.SqlParameter In aspParams
                '---------------------------------
                'Check param has leading '@'
                '---------------------------------
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Add bracketed field name, equals char, and param name
                '(Example... "[ColumnName] = @ColumnName")
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'If params found, add them to the sql statement
            If lstParams.Count > 0 Then
                ' Every parameter adds one "=" condition, joined with AND. No parameter is ever
                ' compared with LIKE here, even when its value is a String.
                strSqlCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Add parameters, if any
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dtData = New clsDtProductType
                    ' If no row matches, the table comes back empty, not Nothing.
                    sdAdapter.Fill(dtData)

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Obtains records from table matching a WHERE condition
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause without the ORDER BY command (ex. FieldName DESC... etc)</param>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <param name="aspParams">SQL parameters (Example... New SqlClient.SqlParameter("@fldOrderID", 100)</param>
    ''' <returns>clsDbProductType.clsDtProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtProductType

        Dim dtData As clsDtProductType

        Try

            Dim strSqlCmd As String
            Dim lstParams As New Generic.List(Of String)

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            'Add parameters, if any
            For Each spParam As SqlClient.SqlParameter In aspParams
                '---------------------------------
                'Check param has leading '@'
                '---------------------------------
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Add bracketed field name, equals char, and param name
                '(Example... "[ColumnName] = @ColumnName")
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'If params found, add them to the sql statement
            If lstParams.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            ' This runs after the parameter-name checks, so a bad parameter name is reported
            ' before a bad sort clause.
            CheckOrderBy(strOrderBy)
            ' ORDER BY must follow WHERE in the SQL text, so it is appended only after the
            ' conditions.
            strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Add parameters, if any
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dtData = New clsDtProductType
                    sdAdapter.Fill(dtData)

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Obtains records from table matching a WHERE condition, matching string values by pattern
    ''' </summary>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <param name="aspParams">SQL parameters (Example... New SqlClient.SqlParameter("@fldOrderID", 100)</param>
    ''' <returns>clsDbProductType.clsDtProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtProductType

        Dim dtData As clsDtProductType

        Try

            Dim strSqlCmd As String
            Dim lstParams As New Generic.List(Of String)

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            'Add parameters, if any
            For Each spParam As SqlClient.SqlParameter In aspParams
                '---------------------------------
                'Check param has leading '@'
                '---------------------------------
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Add bracketed field name, equals char, and param name
                '(Example... "[ColumnName] = @ColumnName")
                If TypeOf spParam.Value Is String Then
                    ' The rules match GetDataRowLike: String values use LIKE with caller-supplied
                    ' wildcards, and all other values use "=".
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'If params found, add them to the sql statement
            If lstParams.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Add parameters, if any
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dtData = New clsDtProductType
                    sdAdapter.Fill(dtData)

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Obtains records from table matching a WHERE condition, matching string values by pattern
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause without the ORDER BY command (ex. FieldName DESC... etc)</param>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <param name="aspParams">SQL parameters (Example... New SqlClient.SqlParameter("@fldOrderID", 100)</param>
    ''' <returns>clsDbProductType.clsDtProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtProductType

        Dim dtData As clsDtProductType

        Try

            Dim strSqlCmd As String
            Dim lstParams As New Generic.List(Of String)

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            'Add parameters, if any
            For Each spParam As SqlClient.SqlParameter In aspParams
                '---------------------------------
                'Check param has leading '@'
                '---------------------------------
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Add bracketed field name, equals char, and param name
                '(Example... "[ColumnName] = @ColumnName")
                If TypeOf spParam.Value Is String Then
                    ' String values use LIKE and every other value uses "=", as in
                    ' GetDataTableLike. The sort clause is appended after all conditions.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'If params found, add them to the sql statement
            If lstParams.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            ' This runs after the parameter-name checks and before the command is created, so a
            ' rejected clause never reaches the server.
            CheckOrderBy(strOrderBy)
            strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Add parameters, if any
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dtData = New clsDtProductType
                    sdAdapter.Fill(dtData)

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Obtains records from table matching the primary key
    ''' </summary>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <returns>clsDbProductType.clsDtProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal intfldProductTypeID As Integer) _
            As clsDtProductType

        Dim dtData As clsDtProductType

        Try

            Dim strSqlCmd As String

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType] " & _
                "WHERE [fldProductTypeID] = @fldProductTypeID"

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' Any Integer is accepted. If no row has this identifier, the returned table is
                ' empty, not Nothing.
                scCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dtData = New clsDtProductType
                    sdAdapter.Fill(dtData)

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Obtains records from table matching the primary key
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause without the ORDER BY command (ex. FieldName DESC... etc)</param>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <returns>clsDbProductType.clsDtProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal intfldProductTypeID As Integer) _
            As clsDtProductType

        Dim dtData As clsDtProductType

        Try

            Dim strSqlCmd As String

            ' This runs before the SQL text is built, so a rejected clause never reaches the
            ' server. The ordering only matters if the identifier matches more than one row.
            CheckOrderBy(strOrderBy)

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType] " & _
                "WHERE [fldProductTypeID] = @fldProductTypeID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dtData = New clsDtProductType
                    sdAdapter.Fill(dtData)

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Obtains all records from table
    ''' </summary>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <returns>clsDsProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction) _
            As clsDsProductType

        Dim dsData As clsDsProductType

        Try

            Dim strSqlCmd As String

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dsData = New clsDsProductType
                    ' The rows are loaded into the data set's table named "ProductType". Fill
                    ' creates that table if the data set has none by that name, so the name must
                    ' stay in step with clsDsProductType.
                    sdAdapter.Fill(dsData, "ProductType")

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataSet: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' Obtains all records from table
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause without the ORDER BY command (ex. FieldName DESC... etc)</param>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <returns>clsDsProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction) _
            As clsDsProductType

        Dim dsData As clsDsProductType

        Try

            Dim strSqlCmd As String

            ' This works the same way as in GetDataTableSort. Nothing or an empty clause passes
            ' this check and leaves the rows unsorted.
            CheckOrderBy(strOrderBy)

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dsData = New clsDsProductType
                    sdAdapter.Fill(dsData, "ProductType")

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataSet: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' Obtains records from table matching WHERE condition
    ''' </summary>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <param name="aspParams">SQL parameters (Example... New SqlClient.SqlParameter("@fldOrderID", 100)</param>
    ''' <returns>clsDsProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsProductType

        Dim dsData As clsDsProductType

        Try

            Dim strSqlCmd As String
            Dim lstParams As New Generic.List(Of String)

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            'Add parameters, if any
            For Each spParam As SqlClient.SqlParameter In aspParams
                '---------------------------------
                'Check param has leading '@'
                '---------------------------------
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Add bracketed field name, equals char, and param name
                '(Example... "[ColumnName] = @ColumnName")
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'If params found, add them to the sql statement
            If lstParams.Count > 0 Then
                ' Conditions are joined with AND and use "=" only. An empty ParamArray returns
                ' every row.
                strSqlCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Add parameters, if any
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dsData = New clsDsProductType
                    ' This uses the same "ProductType" table name as the other GetDataSet
                    ' overloads.
                    sdAdapter.Fill(dsData, "ProductType")

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataSet: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' Obtains records from table matching WHERE condition
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause without the ORDER BY command (ex. FieldName DESC... etc)</param>
    ''' <param name="scConnection">Server connection</param>
    ''' <param name="stTransaction">Sql transaction (Can be nothing)</param>
    ''' <param name="aspParams">SQL parameters (Example... New SqlClient.SqlParameter("@fldOrderID", 100)</param>
    ''' <returns>clsDsProductType</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsProductType

        Dim dsData As clsDsProductType

        Try

            Dim strSqlCmd As String
            Dim lstParams As New Generic.List(Of String)

            strSqlCmd = "SELECT " & _
                    "[fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            'Add parameters, if any
            For Each spParam As SqlClient.SqlParameter In aspParams
                '---------------------------------
                'Check param has leading '@'
                '---------------------------------
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Add bracketed field name, equals char, and param name
                '(Example... "[ColumnName] = @ColumnName")
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'If params found, add them to the sql statement
            If lstParams.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            ' This runs after the parameter-name checks and before the command is created, so
            ' either error is raised before any SQL is sent.
            CheckOrderBy(strOrderBy)
            strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Add parameters, if any
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)

                    dsData = New clsDsProductType
                    sdAdapter.Fill(dsData, "ProductType")

                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch exc As Exception

            Throw New ApplicationException( _
                "clsDbProductType.GetDataSet: " & _
                "Error retrieving data from table ""ProductType"": " & _
                exc.Message, exc)
        End Try

        Return dsData

    End Function



End Class
