Option Strict On

Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsDbAccess

Partial Friend NotInheritable Class clsDbAccess
    ''' <summary>
    ''' Only these three names are ever written into the SQL text as identifiers. Every WHERE
    ''' and ORDER BY column is first matched against this list, and the statement uses the
    ''' list's own spelling.
    ''' </summary>
    Private Shared ReadOnly astrAccessColumns() As String = New String() {"fldAccessID", "fldAccessDescription", "fldAccessActive"}

    ''' <summary>
    ''' Matches case-insensitively and returns the list's spelling, not the caller's, so
    ''' "FLDACCESSID" yields "fldAccessID". Returns Nothing when no name matches, including for
    ''' an empty string.
    ''' </summary>
    Private Shared Function FindAccessColumn(ByVal strName As String) As String
        For Each strColumn As String In astrAccessColumns
            If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then
                Return strColumn
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Drops the first character, which every caller has already checked is '@', and maps the
    ''' rest to a column. A name of just "@" leaves an empty string and throws here. The
    ''' parameter name doubles as the column name, so two filters on the same column would need
    ''' two parameters with one name.
    ''' </summary>
    Private Shared Function GetAccessWhereColumn(ByVal strParameterName As String) As String
        Dim strColumn As String = FindAccessColumn(strParameterName.Substring(1))
        If strColumn Is Nothing Then
            Throw New ApplicationException("Parameter name does not match a column of table ""Access"". Parameter: " & strParameterName)
        End If
        Return strColumn
    End Function

    ''' <summary>
    ''' Builds ORDER BY text only from known columns. Each comma-separated item must hold a
    ''' column name, optionally in square brackets, and at most one direction word, ASC or DESC
    ''' in any case. For example, "fldaccessdescription desc, [fldAccessID]" becomes
    ''' "[fldAccessDescription] DESC, [fldAccessID]". An empty string or a trailing comma gives
    ''' an item with zero parts and throws, and so does an item with three or more parts. A
    ''' Nothing argument fails on Split. Every caller runs this inside its Try, so all of these
    ''' reach the caller as an ApplicationException.
    ''' </summary>
    Private Shared Function GetAccessOrderBy(ByVal strOrderBy As String) As String
        Dim astrOrder As New List(Of String)
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks, with empty entries removed, lets an
            ' item carry any amount of whitespace. For example, " fldAccessID   ASC" still
            ' yields exactly two parts.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim strColumn As String = Nothing
            If astrParts.Length = 1 OrElse astrParts.Length = 2 Then
                Dim strName As String = astrParts(0)
                ' Removes one pair of brackets, so "[fldAccessID]" and "fldAccessID" are
                ' treated alike. "[]" becomes an empty name and is rejected below.
                If strName.Length > 1 AndAlso strName.StartsWith("[") AndAlso strName.EndsWith("]") Then
                    strName = strName.Substring(1, strName.Length - 2)
                End If
                strColumn = FindAccessColumn(strName)
            End If
            ' Reached for an item with zero parts, more than two parts, or a name not in the
            ' column list.
            If strColumn Is Nothing Then
                Throw New ApplicationException("Invalid ORDER BY item for table ""Access"": " & strItem)
            End If
            Dim strDirection As String = String.Empty
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                        String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid ORDER BY item for table ""Access"": " & strItem)
                End If
            End If
            ' The column is always rebracketed from the list spelling. The direction is
            ' appended only when one was given, so the server's default ascending order
            ' applies otherwise.
            astrOrder.Add("[" & strColumn & "]" & strDirection)
        Next
        Return Join(astrOrder.ToArray, ", ")
    End Function

    ''' <summary>
    ''' Retrieves data from table "Access".
    ''' </summary>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    Friend Shared Function GetDataSet() As clsDsAccess
        ' Opens and disposes its own connection on each call, so the returned data set is
        ' disconnected.
        Try
            Const strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                        "FROM [Access]"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' A query may run for at most 30 seconds before SqlClient abandons it with
                    ' a timeout error, which is then wrapped below.
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsAccess
                        ' Fill puts the rows into the data set table named "Access". When
                        ' there are no rows, the data set is still returned.
                        sdaAdapter.Fill(GetDataSet, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as-is so it keeps its type rather than being
            ' wrapped in the ApplicationException below.
            Throw
        Catch ex As Exception
            ' Every other failure reaches the caller as an ApplicationException. This includes
            ' connection errors, timeouts, SQL errors and rejected column names. Its message
            ' carries the original message, and its InnerException is the original exception.
            Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves data from table "Access" sorted by a customizable ORDER BY.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing a comma-separated
    '''     list of columns to sort by.</param>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsAccess
        Try
            ' The {0} placeholder is the only brace pair in this text, so String.Format
            ' inserts nothing but the validated ORDER BY list.
            Const strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                        "FROM [Access]" & _
                                        " ORDER BY {0}"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' The sort text is validated here, after the connection has opened. An invalid
                ' item throws, and the Using blocks still close the connection.
                Using scCommand As New SqlCommand(String.Format(strSQL, GetAccessOrderBy(strOrderBy)), scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsAccess
                        sdaAdapter.Fill(GetDataSetSort, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves data from table "Access" by a customizable WHERE clause.
    ''' </summary>
    ''' <param name="aspParams">an array of <see cref="SqlParameter" /> values Name/Value pairs to insert into 
    ''' the WHERE clause.</param>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    ''' <remarks>The WHERE clause is customized at run time. Parameters inserted into the WHERE clause
    ''' are Name/Value pairs. Assumes AND equality.</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsAccess
        Try
            Dim strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                    "FROM [Access]"
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' This check must come before the column lookup, because that lookup removes
                ' the first character without looking at it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name itself is also written into the SQL text. By this point
                ' it is '@' followed by one of the three column names in some casing. The
                ' value travels only as a parameter. Conditions are joined with AND, so a row
                ' must match every parameter.
                astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] = " _
                            & spParam.ParameterName)
            Next
            ' With no parameters the statement has no WHERE clause and returns every row.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command.
                    ' SqlClient will not add a parameter that already belongs to another
                    ' command's collection, so callers pass fresh parameter objects on each
                    ' call.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsAccess
                        sdaAdapter.Fill(GetDataSet, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves data from table "Access" by a customizable WHERE clause, sorted by a customizable ORDER BY.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing a comma-separated
    '''     list of columns to sort by.</param>
    ''' <param name="aspParams">an array of <see cref="SqlParameter" /> values Name/Value pairs to insert into 
    ''' the WHERE clause.</param>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    ''' <remarks>The WHERE clause is customized at run time. Parameters inserted into the WHERE clause
    ''' are Name/Value pairs. Assumes AND equality.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsAccess
        ' Combines the AND-ed equality filters with a validated ORDER BY. The sort text comes
        ' first because the filters are a ParamArray.
        Try
            Dim strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                    "FROM [Access]"
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] = " _
                            & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The ORDER BY goes after the WHERE clause, as SQL requires. Its validation errors
            ' are wrapped like any other failure.
            strSQL &= " ORDER BY " & GetAccessOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsAccess
                        sdaAdapter.Fill(GetDataSetSort, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves data from table "Access" by a customizable WHERE clause, detecting strings.
    ''' </summary>
    ''' <param name="aspParams">an array of <see cref="SqlParameter" /> values containing Name/Value pairs to insert
    '''     into the WHERE clause, with the strings to
    '''     select using the LIKE operator.</param>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    ''' <remarks>The WHERE clause is customized at run time.
    ''' Parameters inserted into the WHERE clause
    ''' are Name/Value pairs. Assumes AND equality.
    ''' If the SqlParameter.Value is of type string, assumes a LIKE comparison.</remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsAccess
        Try
            Dim strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                    "FROM [Access]"
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice between LIKE and = depends only on the type of Value, not on the
                ' column. Any String value uses LIKE, even one for fldAccessID. DBNull,
                ' Nothing and non-String types such as SqlString use =. No wildcards are
                ' added, so the caller supplies them: "Oper%" matches descriptions starting
                ' with "Oper", while a value with no wildcard matches much as equality would.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] LIKE " _
                            & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] = " _
                            & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsDsAccess
                        sdaAdapter.Fill(GetDataSetLike, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves data from table "Access" by a customizable WHERE clause, detecting strings, sorted by a customizable ORDER BY.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing a comma-separated
    '''     list of columns to sort by.</param>
    ''' <param name="aspParams">an array of <see cref="SqlParameter" /> values containing Name/Value pairs to insert
    '''     into the WHERE clause, with the strings to
    '''     select using the LIKE operator.</param>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    ''' <remarks>The WHERE clause is customized at run time.
    ''' Parameters inserted into the WHERE clause
    ''' are Name/Value pairs. Assumes AND equality.
    ''' If the SqlParameter.Value is of type string, assumes a LIKE comparison.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsAccess
        ' Combines the LIKE-or-equality filters with a validated ORDER BY. The WHERE clause is
        ' built first, then the sort.
        Try
            Dim strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                    "FROM [Access]"
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] LIKE " _
                            & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] = " _
                            & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & GetAccessOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsDsAccess
                        sdaAdapter.Fill(GetDataSetLikeSort, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves records from table "Access" by Primary Key.
    ''' </summary>
    ''' <param name="lngfldAccessID">An <see cref="Int64" /> containing the Primary Key value of the 
    ''' records to retrieve.</param>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    Friend Shared Function GetDataSet( _
            ByVal lngfldAccessID As Int64) _
            As clsDsAccess
        ' Returns a data set holding the rows whose fldAccessID equals this value, or none
        ' when the value is absent.
        Try
            Const strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                        "FROM [Access] WHERE [fldAccessID] = @fldAccessID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int64 argument, so the key is
                    ' sent as bigint.
                    scCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsAccess
                        sdaAdapter.Fill(GetDataSet, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves records from table "Access" by Primary Key.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing a comma-separated
    '''     list of columns to sort by.</param>
    ''' <param name="lngfldAccessID">An <see cref="Int64" /> containing the Primary Key value of the 
    ''' records to retrieve.</param>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal lngfldAccessID As Int64) _
            As clsDsAccess
        Try
            Const strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                        "FROM [Access] WHERE [fldAccessID] = @fldAccessID" & _
                                    " ORDER BY {0}"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(String.Format(strSQL, GetAccessOrderBy(strOrderBy)), scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsAccess
                        sdaAdapter.Fill(GetDataSetSort, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a record from table "Access" by Primary Key.
    ''' </summary>
    ''' <param name="lngfldAccessID">An <see cref="Int64" /> containing the Primary Key value of the 
    ''' records to retrieve.</param>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    Friend Shared Function GetRecord( _
            ByVal lngfldAccessID As Int64) _
            As clsDsAccess
        ' Runs the same query as GetDataSet(Int64) and likewise returns a whole data set, not
        ' a single row.
        Try
            Const strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                        "FROM [Access] WHERE [fldAccessID] = @fldAccessID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsAccess
                        sdaAdapter.Fill(GetRecord, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetRecord: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a record from table "Access" by column
    ''' </summary>
    ''' <param name="aspParams">an array of <see cref="SqlParameter" /> values Name/Value pairs to insert into 
    ''' the WHERE clause.</param>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsAccess
        ' Every matching row is returned, and no row limit is applied.
        Try
            Dim strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                    "FROM [Access]"
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] = " _
                            & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsAccess
                        sdaAdapter.Fill(GetRecord, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetRecord: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves record(s) from table "Access" by column, detecting strings.
    ''' </summary>
    ''' <param name="aspParams">an array of <see cref="SqlParameter" /> values containing Name/Value pairs to insert
    '''     into the WHERE clause, with the strings to
    '''     select using the LIKE operator.</param>
    ''' <returns>A <see cref="clsDsAccess" /> containing data from table "Access".</returns>
    ''' <remarks>The WHERE clause is customized at run time.
    ''' Parameters inserted into the WHERE clause
    ''' are Name/Value pairs. Assumes AND equality.
    ''' If the SqlParameter.Value is of type string, assumes a LIKE comparison.</remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsAccess
        ' Every matching row is returned, with the same LIKE-or-equality rule as
        ' GetDataSetLike.
        Try
            Dim strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                    "FROM [Access]"
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] LIKE " _
                            & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] = " _
                            & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsAccess
                        sdaAdapter.Fill(GetRecordLike, "Access")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetRecord: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the first data row from table "Access".
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection" /> to use.</param>
    ''' <returns>A <see cref="clsDrAccess" /> containing data from table "Access".</returns>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection) _
            As clsDrAccess
        ' Uses the caller's connection and never closes it, because the caller owns it.
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, and
        ' leaves an open one open, so either state works.
        Dim drRow As clsDrAccess = Nothing
        Try
            Const strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                        "FROM [Access]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The row returned below stays attached to this table after the Using
                    ' block ends. Disposing a DataTable does not clear its rows.
                    Using dtTable As New clsDtAccess
                        sdaAdapter.Fill(dtTable)
                        ' The SELECT has no ORDER BY, so when several rows exist the server
                        ' decides which comes first. Nothing is returned when no row is read.
                        If dtTable.Rows.Count > 0 Then
                            drRow = CType(dtTable.Rows(0), clsDrAccess)
                        End If
                    End Using
                End Using
            End Using
            Return drRow
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a data row from table "Access" by customizable WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection" /> to use.</param>
    ''' <param name="aspParams">an array of <see cref="SqlParameter" /> values Name/Value pairs to insert into 
    ''' the WHERE clause.</param>
    ''' <returns>A <see cref="clsDrAccess" /> containing data from table "Access".</returns>
    ''' <remarks>The WHERE clause is customized at run time. Parameters inserted into the WHERE clause
    ''' are Name/Value pairs. Assumes AND equality.</remarks>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrAccess
        ' Applies AND-ed equality filters on the caller's connection and returns only the
        ' first matching row, in no guaranteed order, or Nothing.
        Dim drRow As clsDrAccess = Nothing
        Try
            Dim strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                    "FROM [Access]"
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] = " _
                            & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtAccess
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRow = CType(dtTable.Rows(0), clsDrAccess)
                        End If
                    End Using
                End Using
            End Using
            Return drRow
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a data row from table "Access" by customizable WHERE clause, detecting strings.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection" /> to use.</param>
    ''' <param name="aspParams">an array of <see cref="SqlParameter" /> values containing Name/Value pairs to insert
    '''     into the WHERE clause, with the strings to
    '''     select using the LIKE operator.</param>
    ''' <returns>A <see cref="clsDrAccess" /> containing data from table "Access".</returns>
    ''' <remarks>The WHERE clause is customized at run time.
    ''' Parameters inserted into the WHERE clause
    ''' are Name/Value pairs. Assumes AND equality.
    ''' If the SqlParameter.Value is of type string, assumes a LIKE comparison.</remarks>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrAccess
        ' Applies the LIKE-or-equality filters on the caller's connection and returns only the
        ' first matching row, in no guaranteed order, or Nothing.
        Dim drRow As clsDrAccess = Nothing
        Try
            Dim strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                    "FROM [Access]"
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] LIKE " _
                            & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & GetAccessWhereColumn(spParam.ParameterName) & "] = " _
                            & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtAccess
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRow = CType(dtTable.Rows(0), clsDrAccess)
                        End If
                    End Using
                End Using
            End Using
            Return drRow
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a data row from table "Access" by Primary Key.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection" /> to use.</param>
    ''' <param name="lngfldAccessID">An <see cref="Int64" /> containing the Primary Key value of the 
    ''' record to retrieve.</param>
    ''' <returns>A <see cref="clsDrAccess" /> containing data from table "Access".</returns>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldAccessID As Int64) _
            As clsDrAccess
        ' Looks up by fldAccessID on the caller's connection and returns Nothing when no row
        ' has that value.
        Dim drRow As clsDrAccess = Nothing
        Try
            Const strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                        "FROM [Access] WHERE [fldAccessID] = @fldAccessID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtAccess
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRow = CType(dtTable.Rows(0), clsDrAccess)
                        End If
                    End Using
                End Using
            End Using
            Return drRow
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves data from table "Access" into a typed <see cref="DataTable" />.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection" /> to use.</param>
    ''' <returns>A <see cref="clsDtAccess" /> containing the retrieved data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtAccess
        ' Uses the caller's connection and leaves its open state as found. Unlike in
        ' GetDataRow, the table is not disposed here, so the caller receives it whole.
        Try
            Const strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                        "FROM [Access]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtAccess
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves data from table "Access" sorted by a customizable ORDER BY,
    ''' into a typed <see cref="DataTable" />
    ''' </summary>
    ''' <param name="strOrderBy">A string containing a comma-separated
    '''     list of columns to sort by.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection" /> to use.</param>
    ''' <returns>A <see cref="clsDtAccess" /> containing the retrieved data.</returns>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) _
            As clsDtAccess
        ' Takes the sort text before the connection, the reverse of the GetDataRow overloads.
        Try
            Const strSQL As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " & _
                                        "FROM [Access]" & _
                                    " ORDER BY {0}"
            Using scCommand As New SqlCommand(String.Format(strSQL, GetAccessOrderBy(strOrderBy)), scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtAccess
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch thrd_ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " & ex.Message, ex)
        End Try
    End Function

End Class
