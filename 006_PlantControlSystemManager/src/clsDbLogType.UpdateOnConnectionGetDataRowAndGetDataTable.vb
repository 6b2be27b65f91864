' Gives shared read and write access to the LogType table, whose columns are fldLogTypeID,
' fldLogTypeDescription and fldLogTypeActive. The Update overloads run on a connection the caller
' supplies, optionally inside the caller's transaction. The GetDataRow and GetDataTable families
' each open their own connection from modGlobals.Connection.PcsConnectionString and fill a
' clsDtLogType through a SqlDataAdapter. The ParamArray overloads build the SET or WHERE list from
' the SqlParameter names, so each name must be "@" plus a real column name. Every failure except a
' thread abort is rethrown as an ApplicationException that names the method and keeps the original
' as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbLogType

#Region "Field Name Constants"

#End Region

#Region "Update"

    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldLogTypeID As Long, _
            ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstrColumns As New List(Of String)
        Try
            For Each sp As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so the '@' is required both to
                ' strip it and to keep the placeholder valid. A name such as "fldLogTypeActive"
                ' throws here, and the outer Catch wraps that message again under
                ' "clsDbLogType.Update".
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " _
                            & sp.ParameterName)
                End If
                ' TrimStart removes only the leading '@', so "@fldLogTypeActive" becomes the
                ' bracketed column [fldLogTypeActive]. The value itself stays a parameter
                ' placeholder rather than literal SQL text.
                lstrColumns.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " _
                        & sp.ParameterName)
            Next
            strSQL = "UPDATE [LogType] SET " _
                    & String.Join(", ", lstrColumns.ToArray) _
                    & " WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30
                ' The key parameter is added explicitly as BigInt, in addition to the caller's
                ' parameters, so that the WHERE clause's @fldLogTypeID always has a value.
                scmdTemp.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value _
                        = lngfldLogTypeID
                scmdTemp.Parameters.AddRange(aspParams)

                ' The affected-row count is discarded, so an ID that matches no row updates
                ' nothing and raises no error.
                scmdTemp.ExecuteNonQuery()
            End Using

        Catch e As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so that it is not wrapped into the
            ' ApplicationException below and still reaches the caller as an abort.
            Throw
        Catch e As Exception
            ' Any database or validation error becomes an ApplicationException with the table name
            ' prefixed and the original exception kept as InnerException for diagnosis.
            Throw New ApplicationException( _
                    "clsDbLogType.Update: Error updating record in table ""LogType"": " _
                    & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Writes both non-key columns for one ID inside the caller's transaction. Because
    ''' stTransaction is passed to the command, this can run on a connection that already has a
    ''' pending transaction, which a command without it could not.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldLogTypeID As Long, _
            ByVal strfldLogTypeDescription As String, _
            ByVal blnfldLogTypeActive As Boolean)
        Try
            Dim strSQL As String

            strSQL = "UPDATE [LogType] SET" _
                    & " [fldLogTypeDescription] = @fldLogTypeDescription," _
                    & " [fldLogTypeActive] = @fldLogTypeActive" _
                    & " WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdTemp.CommandTimeout = 30
                scmdTemp.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value _
                        = lngfldLogTypeID
                ' VarChar is given no explicit size here, so the provider derives the length from
                ' the string value. A Nothing description is passed through as the parameter
                ' value.
                scmdTemp.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value _
                        = strfldLogTypeDescription
                scmdTemp.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value _
                        = blnfldLogTypeActive

                ' A missing ID updates zero rows and reports nothing, as in the other Update
                ' overloads.
                scmdTemp.ExecuteNonQuery()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.Update: Error updating record in table ""LogType"": " _
                    & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same two-column update as the overload above, but reads the key and both values
    ''' from a clsDrLogType row by the FieldName constants. Whatever the row holds, including
    ''' DBNull, is sent as the parameter value.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDrLogType)
        Try
            Dim strSQL As String

            strSQL = "UPDATE [LogType] SET" _
                    & " [fldLogTypeDescription] = @fldLogTypeDescription," _
                    & " [fldLogTypeActive] = @fldLogTypeActive" _
                    & " WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdTemp.CommandTimeout = 30
                ' The row's ID value is used only in the WHERE clause, so changing it in the row
                ' before calling this targets a different record rather than renaming the key.
                scmdTemp.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value _
                        = drRow(FieldNamefldLogTypeID)
                scmdTemp.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value _
                        = drRow(FieldNamefldLogTypeDescription)
                scmdTemp.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value _
                        = drRow(FieldNamefldLogTypeActive)

                scmdTemp.ExecuteNonQuery()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.Update: Error updating record in table ""LogType"": " _
                    & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the first Update overload, building the SET list from parameter names, but
    ''' enlists the command in stTransaction so that the change commits or rolls back with the
    ''' caller's other work.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldLogTypeID As Long, _
            ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstrColumns As New List(Of String)
        Try
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " _
                            & sp.ParameterName)
                End If
                lstrColumns.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " _
                        & sp.ParameterName)
            Next
            strSQL = "UPDATE [LogType] SET " _
                    & String.Join(", ", lstrColumns.ToArray) _
                    & " WHERE [fldLogTypeID] = @fldLogTypeID"

            ' The connection and the transaction must belong together, and the connection must
            ' already be open when ExecuteNonQuery runs.
            Using scmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdTemp.CommandTimeout = 30
                scmdTemp.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value _
                        = lngfldLogTypeID
                scmdTemp.Parameters.AddRange(aspParams)

                scmdTemp.ExecuteNonQuery()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.Update: Error updating record in table ""LogType"": " _
                    & e.Message, e)
        End Try
    End Sub

#End Region

#Region "GetDataRow"

    ''' <summary>
    ''' Reads the unfiltered, unordered table and returns only its first row, or Nothing when the
    ''' table is empty. With no ORDER BY, the query does not fix which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrLogType
        Dim drReturn As clsDrLogType = Nothing
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Each read method opens and disposes its own connection, so none of them can take
            ' part in a caller's transaction.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        Using dtTemp As New clsDtLogType
                            sdaTemp.Fill(dtTemp)
                            ' An empty result leaves drReturn as Nothing, so callers must test for
                            ' Nothing rather than expect an exception.
                            If dtTemp.Rows.Count > 0 Then
                                drReturn = CType(dtTemp.Rows(0), clsDrLogType)
                            End If
                        End Using
                    End Using
                End Using
                ' On the success path the connection is closed explicitly. On an exception,
                ' leaving the Using block closes it through Dispose.
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Returns the first row matching every parameter by equality, with the conditions joined by
    ''' AND. With no parameters the WHERE clause is omitted and this behaves like the parameterless
    ''' GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrLogType
        Dim drReturn As clsDrLogType = Nothing
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " _
                            & sp.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name to form the column. For example,
                ' "@fldLogTypeActive" with value True yields "[fldLogTypeActive] =
                ' @fldLogTypeActive".
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' The WHERE clause is appended only when at least one condition exists, which avoids a
            ' dangling " WHERE " on an empty ParamArray.
            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    ' The same SqlParameter objects that named the columns also supply their
                    ' values, so each placeholder in the text has a matching parameter.
                    scmdTemp.Parameters.AddRange(aspParams)
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        Using dtTemp As New clsDtLogType
                            sdaTemp.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                drReturn = CType(dtTemp.Rows(0), clsDrLogType)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return drReturn
    End Function

    Friend Shared Function GetDataRowLike( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrLogType
        Dim drReturn As clsDrLogType = Nothing
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " _
                            & sp.ParameterName)
                End If
                ' The choice depends on the runtime type of sp.Value. A Boolean or Long value, or
                ' a DBNull, falls through to "=", so only .NET String values get LIKE.
                If TypeOf sp.Value Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    scmdTemp.Parameters.AddRange(aspParams)
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        Using dtTemp As New clsDtLogType
                            sdaTemp.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                drReturn = CType(dtTemp.Rows(0), clsDrLogType)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Fetches a row by its key, returning Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal lngfldLogTypeID As Long) As clsDrLogType
        Dim drReturn As clsDrLogType = Nothing
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the Long argument, which maps to
                    ' BigInt, matching the explicit type used in the Update methods.
                    scmdTemp.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        Using dtTemp As New clsDtLogType
                            sdaTemp.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                drReturn = CType(dtTemp.Rows(0), clsDrLogType)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return drReturn
    End Function

#End Region

#Region "GetDataTable"

    ''' <summary>
    ''' Returns every row of LogType in a new clsDtLogType. An empty table gives an empty table
    ''' object rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtLogType
        Dim dtReturn As clsDtLogType
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        ' The table is created inside the Using blocks but not disposed by them,
                        ' because it is the return value and the caller keeps it.
                        dtReturn = New clsDtLogType
                        sdaTemp.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows sorted by the term OrderByTerm produces from strOrderBy. The sort text is
    ''' concatenated into the SQL rather than passed as a parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String) As clsDtLogType
        Dim dtReturn As clsDtLogType
        Try
            ' CheckOrderBy runs before any SQL is built or any connection is opened. Anything it
            ' throws is wrapped by the Catch below, like other errors.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        dtReturn = New clsDtLogType
                        sdaTemp.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal the given parameters, joined with AND. With an empty
    ''' ParamArray it returns the whole table, the same as the parameterless GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtLogType
        Dim dtReturn As clsDtLogType
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " _
                            & sp.ParameterName)
                End If
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' The same empty-list guard as in GetDataRow keeps the statement valid when no filters
            ' are passed.
            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    scmdTemp.Parameters.AddRange(aspParams)
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        dtReturn = New clsDtLogType
                        sdaTemp.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Combines the equality filter with a sort. The WHERE clause is built first and ORDER BY is
    ''' appended last, because SQL requires ORDER BY to follow WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtLogType
        Dim dtReturn As clsDtLogType
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " _
                            & sp.ParameterName)
                End If
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' In this overload, parameter names are validated before the sort is checked. A bad
            ' '@' name is therefore reported even if strOrderBy is also unacceptable.
            CheckOrderBy(strOrderBy)
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    scmdTemp.Parameters.AddRange(aspParams)
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        dtReturn = New clsDtLogType
                        sdaTemp.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns every row that matches, with string values compared by LIKE and all other values by
    ''' "=". Callers must put wildcards such as '%' or '_' into string values to get partial
    ''' matches.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtLogType
        Dim dtReturn As clsDtLogType
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " _
                            & sp.ParameterName)
                End If
                ' For example, @fldLogTypeDescription = "%fault%" together with @fldLogTypeActive
                ' = True yields "WHERE [fldLogTypeDescription] LIKE @fldLogTypeDescription AND
                ' [fldLogTypeActive] = @fldLogTypeActive".
                If TypeOf sp.Value Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    scmdTemp.Parameters.AddRange(aspParams)
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        dtReturn = New clsDtLogType
                        sdaTemp.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Applies the same LIKE-or-equals filter as GetDataTableLike and then sorts by
    ''' OrderByTerm(strOrderBy).
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtLogType
        Dim dtReturn As clsDtLogType
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " _
                            & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' As in GetDataTableSort with parameters, the sort is checked only after every
            ' parameter name has passed the '@' check.
            CheckOrderBy(strOrderBy)
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    scmdTemp.Parameters.AddRange(aspParams)
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        dtReturn = New clsDtLogType
                        sdaTemp.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns a table holding the row with this key, or an empty table when no row has this ID.
    ''' Callers that need a single record must check Rows.Count.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal lngfldLogTypeID As Long) As clsDtLogType
        Dim dtReturn As clsDtLogType
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    ' The ID is bound as a parameter, and AddWithValue types the Long as BigInt.
                    scmdTemp.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        dtReturn = New clsDtLogType
                        sdaTemp.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Keyed lookup with an ORDER BY appended. The sort term is checked first and placed after the
    ''' WHERE clause in the statement text.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal lngfldLogTypeID As Long) As clsDtLogType
        Dim dtReturn As clsDtLogType
        Try
            ' CheckOrderBy runs before the statement string is built. A failure from it therefore
            ' opens no connection and surfaces wrapped under the GetDataTable message.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmdTemp As New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30
                    scmdTemp.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)
                        dtReturn = New clsDtLogType
                        sdaTemp.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " _
                    & e.Message, e)
        End Try
        ' dtReturn is assigned on every path that reaches this line, because any failure before
        ' Fill leaves the method through the rethrow in the Catch.
        Return dtReturn
    End Function

#End Region

#Region "Helpers"

#End Region

End Class
