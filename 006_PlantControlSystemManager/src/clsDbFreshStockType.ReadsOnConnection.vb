Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbFreshStockType

#Region "SELECT Data from Single Table - No WHERE clause"

    ' Get all rows in the table.
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String

        ' The variable below is to be returned to the caller.
        Dim dtlReturn As clsDtFreshStockType

        ' A call to GetDataTable with only a connection binds to this overload, because VB prefers
        ' it to the ParamArray one.
        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                ' The timeout is thirty seconds. A slower query raises a SqlException, which the
                ' catch below wraps.
                cmdSelect.CommandTimeout = 30

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dtlReturn = New clsDtFreshStockType
                    ' Fill opens the connection if it is closed and closes it again afterwards. An
                    ' already open connection is left open, so the caller owns the connection's
                    ' lifetime.
                    dadData.Fill(dtlReturn)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            ' The abort is rethrown unwrapped, so outer handlers still see a ThreadAbortException
            ' rather than an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including timeouts and refused sort text, is wrapped with the
            ' table name. The original exception stays in InnerException with its stack trace.
            Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try

        Return dtlReturn
    End Function

    ' Get all rows in the table, sorted.
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String

        ' The variable below is to be returned to the caller.
        Dim dtlReturn As clsDtFreshStockType

        Try
            ' The sort text is pasted into the SQL without parameters, so only column names, each
            ' with an optional ASC or DESC, are allowed. For example,
            ' "[fldFreshStockTypeDescription] DESC, [fldFreshStockTypeID]" is accepted, while any
            ' text with a quote, semicolon, parenthesis or hyphen is refused. An empty string
            ' fails the pattern, and Nothing makes IsMatch throw. Either way the catch below wraps
            ' the error in a second ApplicationException.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType] ORDER BY " & strOrderBy

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dtlReturn = New clsDtFreshStockType
                    dadData.Fill(dtlReturn)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try

        ' The table is assigned inside Try, and every failure path throws, so this line never
        ' returns an unassigned table.
        Return dtlReturn
    End Function

#End Region

#Region "SELECT Data from Single Table - With WHERE clause"

    ' Get the first row in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrFreshStockType
        ' SQL Statement to perform operation.
        Dim strSql As String
        Dim spwParam As SqlParameter

        Dim alstWhere As New List(Of String)

        ' The variable below is to be returned to the caller.
        Dim drReturn As clsDrFreshStockType = Nothing

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            ' A call with no parameters passes an empty array and the loop is skipped. An explicit
            ' Nothing makes For Each throw, and the catch below wraps that error.
            For Each spwParam In aspParams
                ' The name does two jobs: with the "@" it is the SQL parameter, and without it it
                ' becomes the column name. A name without the prefix would leave the SQL parameter
                ' reference invalid.
                If Not spwParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spwParam.ParameterName)
                End If
                ' Only String values get LIKE, so the caller supplies any wildcards. "Fresh%"
                ' matches by prefix, while a value without % or _ behaves like an exact match.
                ' Numbers, Booleans and DBNull values are compared with "=".
                If TypeOf spwParam.Value Is String Then
                    ' Trim strips every "@" from both ends of the name. For example,
                    ' "@fldFreshStockTypeDescription" yields "[fldFreshStockTypeDescription] LIKE
                    ' @fldFreshStockTypeDescription". The stripped name must be a column of
                    ' FreshStockType, or the server rejects the query and the catch wraps the
                    ' error.
                    alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spwParam.ParameterName)
                Else
                    alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spwParam.ParameterName)
                End If
            Next

            ' With no parameters no WHERE clause is added and the whole table is read. Two
            ' parameters give " WHERE [a] LIKE @a AND [b] = @b", so every condition must hold.
            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                ' The caller's own SqlParameter objects are attached to this command. A
                ' SqlParameter already held by another command's collection is refused, so each
                ' call needs newly created parameter objects.
                cmdSelect.CommandTimeout = 30

                ' Add parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    Using dtData As New clsDtFreshStockType
                        dadData.Fill(dtData)

                        ' When no row matches, the method returns Nothing rather than throwing, so
                        ' callers must check the result. The query has no ORDER BY, so when
                        ' several rows match, the server decides which one comes first.
                        If dtData.Rows.Count > 0 Then
                            ' The cast requires the typed table to create its rows as
                            ' clsDrFreshStockType.
                            drReturn = CType(dtData.Rows(0), clsDrFreshStockType)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataRow: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ' Get the row in the table for the specified primary key value.
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldFreshStockTypeID As Long) As clsDrFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String

        ' The variable below is to be returned to the caller.
        Dim drReturn As clsDrFreshStockType = Nothing

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType] WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Add parameters.
                cmdSelect.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    Using dtData As New clsDtFreshStockType
                        dadData.Fill(dtData)

                        ' This is a primary-key lookup, so at most one row is expected. The method
                        ' returns Nothing when the ID does not exist.
                        If dtData.Rows.Count > 0 Then
                            drReturn = CType(dtData.Rows(0), clsDrFreshStockType)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataRow: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ' Get all rows in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String
        Dim spwParam As SqlParameter

        Dim alstWhere As New List(Of String)

        ' The variable below is to be returned to the caller.
        Dim dtlReturn As clsDtFreshStockType

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            For Each spwParam In aspParams
                If Not spwParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spwParam.ParameterName)
                End If
                ' Strings get LIKE and every other value type gets "=", the same as in
                ' GetDataRowLike.
                If TypeOf spwParam.Value Is String Then
                    alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spwParam.ParameterName)
                Else
                    alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spwParam.ParameterName)
                End If
            Next

            If alstWhere.Count > 0 Then
                ' All conditions are joined with AND, so a row must satisfy every parameter to be
                ' returned.
                strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dtlReturn = New clsDtFreshStockType
                    dadData.Fill(dtlReturn)
                End Using

            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try

        Return dtlReturn
    End Function

    ' Get all rows in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String
        Dim spwParam As SqlParameter

        Dim alstWhere As New List(Of String)

        ' The variable below is to be returned to the caller.
        Dim dtlReturn As clsDtFreshStockType

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            For Each spwParam In aspParams
                If Not spwParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spwParam.ParameterName)
                End If
                ' Strings get LIKE and every other value type gets "=", the same as in
                ' GetDataRowLike.
                If TypeOf spwParam.Value Is String Then
                    alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spwParam.ParameterName)
                Else
                    alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spwParam.ParameterName)
                End If
            Next

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' The sort text is checked only after the WHERE clause is built, but still before any
            ' command exists, so a refused expression never reaches the server.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSql &= " ORDER BY " & strOrderBy

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dtlReturn = New clsDtFreshStockType
                    dadData.Fill(dtlReturn)
                End Using

            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try

        Return dtlReturn
    End Function

    ' Get all rows in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String
        Dim spwParam As SqlParameter

        Dim alstWhere As New List(Of String)

        ' The variable below is to be returned to the caller.
        Dim dtlReturn As clsDtFreshStockType

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            For Each spwParam In aspParams
                If Not spwParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spwParam.ParameterName)
                End If
                ' Unlike the Like methods, every value, strings included, is compared with "=". A
                ' "%" in a string is therefore matched literally, not as a wildcard.
                alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spwParam.ParameterName)
            Next

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dtlReturn = New clsDtFreshStockType
                    dadData.Fill(dtlReturn)
                End Using

            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try

        Return dtlReturn
    End Function

    ' Get all rows in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String
        Dim spwParam As SqlParameter

        Dim alstWhere As New List(Of String)

        ' The variable below is to be returned to the caller.
        Dim dtlReturn As clsDtFreshStockType

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            For Each spwParam In aspParams
                If Not spwParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spwParam.ParameterName)
                End If
                ' Every value is compared with "=", so wildcards in strings have no effect here.
                alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spwParam.ParameterName)
            Next

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' This uses the same character rule as the other sort methods and is checked before
            ' any command is created.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSql &= " ORDER BY " & strOrderBy

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dtlReturn = New clsDtFreshStockType
                    dadData.Fill(dtlReturn)
                End Using

            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try

        Return dtlReturn
    End Function
#End Region

#Region "SELECT Data from Single Table - With one field WHERE clause"

    ' Get all rows in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldFreshStockTypeID As Long) As clsDtFreshStockType
        ' SQL Statement to perform operation.
        Dim strSql As String

        ' The variable below is to be returned to the caller.
        Dim dtlReturn As clsDtFreshStockType = Nothing

        ' A Long or Integer ID binds to this overload, while SqlParameter arguments bind to the
        ' ParamArray one. When the ID is absent the result is an empty table, not Nothing.
        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType] WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                ' AddWithValue with a Long sends the value as bigint.
                cmdSelect.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dtlReturn = New clsDtFreshStockType
                    dadData.Fill(dtlReturn)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try
        Return dtlReturn
    End Function

    ' Get all rows in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal lngfldFreshStockTypeID As Long) As clsDtFreshStockType
        ' SQL Statement to perform operation.
        Dim strSql As String

        ' The variable below is to be returned to the caller.
        Dim dtlReturn As clsDtFreshStockType = Nothing
        Try
            ' This uses the same character rule as the other sort methods, so the ORDER BY text
            ' cannot carry quotes, semicolons or comment markers.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType] WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID ORDER BY " & strOrderBy

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dtlReturn = New clsDtFreshStockType
                    dadData.Fill(dtlReturn)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try
        Return dtlReturn
    End Function

#End Region

#Region "SELECT Data from Single Table - Dataset version - No WHERE clause"

    ' Get all rows in the table.
    Friend Overloads Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection _
    ) As clsDsFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String

        ' The variable below is to be returned to the caller.
        Dim dslReturn As clsDsFreshStockType

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dslReturn = New clsDsFreshStockType
                    ' Rows go into the data set table named "FreshStockType". If the typed data
                    ' set has no table by that name, Fill adds a separate untyped table instead.
                    dadData.Fill(dslReturn, "FreshStockType")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try

        Return dslReturn
    End Function

    ' Get all rows in the table, sorted.
    Friend Overloads Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection _
    ) As clsDsFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String

        ' The variable below is to be returned to the caller.
        Dim dslReturn As clsDsFreshStockType

        Try
            ' This uses the same character rule as GetDataTableSort and is checked before the SQL
            ' string is built.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType] ORDER BY " & strOrderBy

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dslReturn = New clsDsFreshStockType
                    dadData.Fill(dslReturn, "FreshStockType")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try

        Return dslReturn
    End Function

#End Region

#Region "SELECT Data from Single Table - Dataset version - With WHERE clause"

    ' Get all rows in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String
        Dim spwParam As SqlParameter

        Dim alstWhere As New List(Of String)

        ' The variable below is to be returned to the caller.
        Dim dslReturn As clsDsFreshStockType

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            For Each spwParam In aspParams
                If Not spwParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spwParam.ParameterName)
                End If
                ' Every value is compared with "=", so wildcards in strings have no effect here.
                alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spwParam.ParameterName)
            Next

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dslReturn = New clsDsFreshStockType
                    ' The table name must match the typed data set's table, as in GetDataSet
                    ' without parameters.
                    dadData.Fill(dslReturn, "FreshStockType")
                End Using

            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try
        Return dslReturn
    End Function


    ' Get all rows in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String
        Dim spwParam As SqlParameter

        Dim alstWhere As New List(Of String)

        ' The variable below is to be returned to the caller.
        Dim dslReturn As clsDsFreshStockType

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            For Each spwParam In aspParams
                If Not spwParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spwParam.ParameterName)
                End If
                alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spwParam.ParameterName)
            Next

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' This uses the same character rule as the other sort methods and is checked before
            ' any command is created.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSql &= " ORDER BY " & strOrderBy

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dslReturn = New clsDsFreshStockType
                    dadData.Fill(dslReturn, "FreshStockType")
                End Using

            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try
        Return dslReturn
    End Function


    ' Get all rows in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String
        Dim spwParam As SqlParameter

        Dim alstWhere As New List(Of String)

        ' The variable below is to be returned to the caller.
        Dim dslReturn As clsDsFreshStockType

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            For Each spwParam In aspParams
                If Not spwParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spwParam.ParameterName)
                End If
                ' Strings get LIKE and every other value type gets "=", the same as in
                ' GetDataRowLike.
                If TypeOf spwParam.Value Is String Then
                    alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spwParam.ParameterName)
                Else
                    alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spwParam.ParameterName)
                End If
            Next

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dslReturn = New clsDsFreshStockType
                    dadData.Fill(dslReturn, "FreshStockType")
                End Using

            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try
        Return dslReturn
    End Function


    ' Get all rows in the table for the specified parameter values.
    Friend Overloads Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsFreshStockType

        ' SQL Statement to perform operation.
        Dim strSql As String
        Dim spwParam As SqlParameter

        Dim alstWhere As New List(Of String)

        ' The variable below is to be returned to the caller.
        Dim dslReturn As clsDsFreshStockType

        Try
            ' Enclose field names in brackets to allow for special characters.
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

            For Each spwParam In aspParams
                If Not spwParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spwParam.ParameterName)
                End If
                ' Strings get LIKE and every other value type gets "=", the same as in
                ' GetDataRowLike.
                If TypeOf spwParam.Value Is String Then
                    alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spwParam.ParameterName)
                Else
                    alstWhere.Add("[" & spwParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spwParam.ParameterName)
                End If
            Next

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' This uses the same character rule as the other sort methods and is checked before
            ' any command is created.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSql &= " ORDER BY " & strOrderBy

            ' Set up command object.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                Using dadData As New SqlDataAdapter(cmdSelect)
                    dslReturn = New clsDsFreshStockType
                    dadData.Fill(dslReturn, "FreshStockType")
                End Using

            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
        End Try
        Return dslReturn
    End Function

#End Region

End Class
