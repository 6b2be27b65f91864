Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductType

#Region "Data Retrieval"
    ''' <summary>
    ''' Retrieves the first row of the data table matching the given parameters.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="aspParams">Parameters named after the columns to filter on. String values are compared with LIKE.</param>
    ''' <returns>A <see cref="clsRalbetoDrProductType">clsRalbetoDrProductType</see> object, or Nothing if no row matches.</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDrProductType
        ' Create return objects.
        Dim drReturn As clsRalbetoDrProductType = Nothing

        Try
            ' Define SELECT command.
            Dim strSelect As String
            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim alConditions As New List(Of String)
            strSelect = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Add params to the conditions.
            For Each spParam As SqlParameter In aspParams
                ' Every parameter must be named "@Column", because the name supplies both the
                ' placeholder and the column. The check sits inside the Try block, so the general
                ' Catch below wraps this exception again before it leaves the method.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only String values get LIKE. A Nothing or DBNull value is not a String, so it
                ' takes the "=" branch.
                If TypeOf spParam.Value Is String Then
                    ' The column name is the parameter name with every leading and trailing '@'
                    ' removed, so "@ProductType" becomes "[ProductType] LIKE @ProductType". The
                    ' string value is used as a LIKE pattern: "Pal%" matches "Pallet", and '%',
                    ' '_' and '[' inside the value act as wildcards.
                    alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alConditions.Count > 0 Then
                ' Conditions are joined with AND, so every parameter must match. Two parameters
                ' give "WHERE [ProductType] LIKE @ProductType AND [ProductTypeID] =
                ' @ProductTypeID". With no parameters the ParamArray is an empty array, no WHERE
                ' is added, and all rows are read.
                strSelect &= " WHERE " & Join(alConditions.ToArray(), " AND ")
            End If

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                ' CommandTimeout is in seconds. A query that runs longer than 15 s fails with a
                ' SqlException, which reaches the caller wrapped.
                cmRetrieve.CommandTimeout = 15
                ' SqlParameter objects can belong to only one parameter collection, and disposing
                ' the command does not release them. Each call therefore needs newly created
                ' parameters. Passing the same objects to a second call makes AddRange throw, and
                ' that error reaches the caller wrapped in an ApplicationException.
                cmRetrieve.Parameters.AddRange(aspParams)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)

                    ' Create return object.
                    Using dtReturn As New clsRalbetoDtProductType

                        ' Execute the statement.
                        daParent.Fill(dtReturn)

                        ' Check that a row is present, if so get it.
                        If dtReturn.Rows.Count > 0 Then
                            ' With LIKE, several rows can match and the query has no ORDER BY, so
                            ' which matching row comes first is not defined. The cast only
                            ' succeeds if clsRalbetoDtProductType creates its rows as
                            ' clsRalbetoDrProductType.
                            drReturn = CType(dtReturn.Rows(0), clsRalbetoDrProductType)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' This clause must stay ahead of the general Exception clause, because the first
            ' matching Catch wins. Otherwise the abort would be wrapped in an
            ' ApplicationException.
            Throw ' Don't trap these errors.
        Catch ex As Exception
            ' Every other failure, including SQL errors and timeouts, reaches callers as
            ' ApplicationException, with the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        ' Nothing here means only that no row matched, because every failure throws instead.
        Return drReturn
    End Function

    ''' <summary>
    ''' Retrieves the row of the data table with the given key.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="intProductTypeID">The key of the row to retrieve.</param>
    ''' <returns>A <see cref="clsRalbetoDrProductType">clsRalbetoDrProductType</see> object, or Nothing if no row matches.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal intProductTypeID As Integer) _
                        As clsRalbetoDrProductType
        ' Create return objects.
        Dim drReturn As clsRalbetoDrProductType = Nothing

        ' The key is always sent as a parameter, so no caller value is pasted into this statement.
        Try
            ' Define SELECT command.
            Dim strSelect As String = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType] " _
                        & "WHERE [ProductTypeID] = @ProductTypeID"

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer, so the key is sent as an int.
                cmRetrieve.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)

                    ' Create return object.
                    Using dtReturn As New clsRalbetoDtProductType

                        ' Execute the statement.
                        daParent.Fill(dtReturn)

                        ' Check that a row is present, if so get it.
                        If dtReturn.Rows.Count > 0 Then
                            ' Only the first row is kept. If more than one row carried this ID,
                            ' the others would be dropped.
                            drReturn = CType(dtReturn.Rows(0), clsRalbetoDrProductType)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        ' Nothing means no row has this ID. Errors throw instead of returning Nothing.
        Return drReturn
    End Function

    ''' <summary>
    ''' Retrieves all rows of the data table into a data table.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <returns>A <see cref="clsRalbetoDtProductType">clsRalbetoDtProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction) _
                        As clsRalbetoDtProductType
        ' Create return objects.
        Dim dtReturn As clsRalbetoDtProductType = Nothing

        ' Reads the whole table with no filter, so the row count depends only on the table size.
        Try
            ' Define SELECT command.
            Dim strSelect As String = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dtReturn = New clsRalbetoDtProductType

                    ' Execute the statement.
                    daParent.Fill(dtReturn)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        ' Never Nothing when this line is reached, because the table is created before Fill and
        ' any failure throws. An empty table means no rows.
        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieves all rows of the data table into a data table, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to sort by.</param>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <returns>A <see cref="clsRalbetoDtProductType">clsRalbetoDtProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                            , ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction) _
                        As clsRalbetoDtProductType
        ' Create return objects.
        Dim dtReturn As clsRalbetoDtProductType = Nothing

        ' CheckOrderBy runs while the string is being built inside this Try, so a rejected clause
        ' also comes back as a wrapped ApplicationException.
        Try
            ' Define SELECT command.
            Dim strSelect As String = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType] " _
                        & "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                ' The sort runs on the server within the same 15 s limit as the read.
                cmRetrieve.CommandTimeout = 15

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dtReturn = New clsRalbetoDtProductType

                    ' Execute the statement.
                    daParent.Fill(dtReturn)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        ' Rows arrive in the order given by strOrderBy.
        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieves the rows of the data table matching the given parameters into a data table.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="aspParams">Parameters named after the columns to filter on.</param>
    ''' <returns>A <see cref="clsRalbetoDtProductType">clsRalbetoDtProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDtProductType
        ' Create return objects.
        Dim dtReturn As clsRalbetoDtProductType = Nothing

        Try
            ' Define SELECT command.
            Dim strSelect As String
            ' Unlike the Like variants, this overload compares every value, strings included, with
            ' "=".
            Dim alConditions As New List(Of String)
            strSelect = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Add params to the conditions.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' "@ProductType" with value "Pallet" gives "[ProductType] = @ProductType" and
                ' matches only that exact text, so '%' in the value is not a wildcard here.
                alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alConditions.Count > 0 Then
                ' No parameters means no WHERE clause, so the full table is returned.
                strSelect &= " WHERE " & Join(alConditions.ToArray(), " AND ")
            End If

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                ' The same parameter objects that named the conditions are attached here. The
                ' placeholders and their values therefore always line up, and each object needs to
                ' be new for each call.
                cmRetrieve.Parameters.AddRange(aspParams)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dtReturn = New clsRalbetoDtProductType

                    ' Execute the statement.
                    daParent.Fill(dtReturn)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        ' Never Nothing when returned. A filter that matches nothing gives an empty table.
        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieves the rows of the data table matching the given parameters into a data table, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to sort by.</param>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="aspParams">Parameters named after the columns to filter on.</param>
    ''' <returns>A <see cref="clsRalbetoDtProductType">clsRalbetoDtProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                            , ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDtProductType
        ' Create return objects.
        Dim dtReturn As clsRalbetoDtProductType = Nothing

        Try
            ' Define SELECT command.
            Dim strSelect As String
            Dim alConditions As New List(Of String)
            strSelect = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Add params to the conditions.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Exact match for every value, as in the unsorted overload.
                alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alConditions.Count > 0 Then
                strSelect &= " WHERE " & Join(alConditions.ToArray(), " AND ")
            End If
            ' ORDER BY must follow WHERE in SQL, so it is appended only after all conditions are
            ' in place.
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                ' Parameters are attached after the text is complete. Their names must match the
                ' placeholders built above.
                cmRetrieve.Parameters.AddRange(aspParams)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dtReturn = New clsRalbetoDtProductType

                    ' Execute the statement.
                    daParent.Fill(dtReturn)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieves the rows of the data table matching the given parameters into a data table.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="aspParams">Parameters named after the columns to filter on. String values are compared with LIKE.</param>
    ''' <returns>A <see cref="clsRalbetoDtProductType">clsRalbetoDtProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDtProductType
        ' Create return objects.
        Dim dtReturn As clsRalbetoDtProductType = Nothing

        Try
            ' Define SELECT command.
            Dim strSelect As String
            Dim alConditions As New List(Of String)
            strSelect = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Add params to the conditions.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Strings use LIKE and all other value types use "=", so the same call can mix
                ' pattern and exact filters.
                If TypeOf spParam.Value Is String Then
                    ' Values without '%' or '_' still match exactly, because LIKE then compares
                    ' the whole text.
                    alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alConditions.Count > 0 Then
                strSelect &= " WHERE " & Join(alConditions.ToArray(), " AND ")
            End If

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                cmRetrieve.Parameters.AddRange(aspParams)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dtReturn = New clsRalbetoDtProductType

                    ' Execute the statement.
                    daParent.Fill(dtReturn)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        ' An empty table, not Nothing, signals that no row matched the patterns.
        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieves the rows of the data table matching the given parameters into a data table, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to sort by.</param>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="aspParams">Parameters named after the columns to filter on. String values are compared with LIKE.</param>
    ''' <returns>A <see cref="clsRalbetoDtProductType">clsRalbetoDtProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
                            , ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDtProductType
        ' Create return objects.
        Dim dtReturn As clsRalbetoDtProductType = Nothing

        Try
            ' Define SELECT command.
            Dim strSelect As String
            Dim alConditions As New List(Of String)
            strSelect = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Add params to the conditions.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Pattern and exact conditions are built in the same way as in GetDataTableLike.
                ' Only the ORDER BY added below differs.
                If TypeOf spParam.Value Is String Then
                    alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alConditions.Count > 0 Then
                strSelect &= " WHERE " & Join(alConditions.ToArray(), " AND ")
            End If
            ' The sort is appended after the filter, so it orders only the rows that matched.
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                cmRetrieve.Parameters.AddRange(aspParams)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dtReturn = New clsRalbetoDtProductType

                    ' Execute the statement.
                    daParent.Fill(dtReturn)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieves the row of the data table with the given key into a data table.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="intProductTypeID">The key of the row to retrieve.</param>
    ''' <returns>A <see cref="clsRalbetoDtProductType">clsRalbetoDtProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal intProductTypeID As Integer) _
                        As clsRalbetoDtProductType
        ' Create return objects.
        Dim dtReturn As clsRalbetoDtProductType = Nothing

        ' Returns a table rather than a single row, so a missing ID yields an empty table instead
        ' of Nothing.
        Try
            ' Define SELECT command.
            Dim strSelect As String = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType] " _
                        & "WHERE [ProductTypeID] = @ProductTypeID"

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                ' The key travels as an int parameter, so it never becomes part of the SQL text.
                cmRetrieve.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dtReturn = New clsRalbetoDtProductType

                    ' Execute the statement.
                    daParent.Fill(dtReturn)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieves the row of the data table with the given key into a data table, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to sort by.</param>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="intProductTypeID">The key of the row to retrieve.</param>
    ''' <returns>A <see cref="clsRalbetoDtProductType">clsRalbetoDtProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                            , ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal intProductTypeID As Integer) _
                        As clsRalbetoDtProductType
        ' Create return objects.
        Dim dtReturn As clsRalbetoDtProductType = Nothing

        ' The sort follows the fixed key filter, so it only orders rows that share this ID.
        Try
            ' Define SELECT command.
            Dim strSelect As String = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType] " _
                        & "WHERE [ProductTypeID] = @ProductTypeID " _
                        & "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                ' The parameter is added after the text is built. Its name must match the
                ' "@ProductTypeID" placeholder above.
                cmRetrieve.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dtReturn = New clsRalbetoDtProductType

                    ' Execute the statement.
                    daParent.Fill(dtReturn)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieves all rows of the data table into a data set.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <returns>A <see cref="clsRalbetoDsProductType">clsRalbetoDsProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction) _
                        As clsRalbetoDsProductType
        ' Create return objects.
        Dim dsReturn As clsRalbetoDsProductType = Nothing

        ' Same query as GetDataTable, but the result goes into a data set under the table name
        ' FieldNameProductType.
        Try
            ' Define SELECT command.
            Dim strSelect As String = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                ' Same 15 s limit as the table variants. A timeout leaves the data set unfilled
                ' and throws.
                cmRetrieve.CommandTimeout = 15

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dsReturn = New clsRalbetoDsProductType

                    ' Execute the statement.
                    daParent.Fill(dsReturn, FieldNameProductType)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        ' Never Nothing when returned. The rows sit in the table named FieldNameProductType.
        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieves all rows of the data table into a data set, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to sort by.</param>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <returns>A <see cref="clsRalbetoDsProductType">clsRalbetoDsProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
                            , ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction) _
                        As clsRalbetoDsProductType
        ' Create return objects.
        Dim dsReturn As clsRalbetoDsProductType = Nothing

        ' Only the clause text is checked. Column names in it are not matched against the table,
        ' so an unknown column fails on the server and comes back wrapped.
        Try
            ' Define SELECT command.
            Dim strSelect As String = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType] " _
                        & "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dsReturn = New clsRalbetoDsProductType

                    ' Execute the statement.
                    daParent.Fill(dsReturn, FieldNameProductType)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieves the rows of the data table matching the given parameters into a data set.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="aspParams">Parameters named after the columns to filter on.</param>
    ''' <returns>A <see cref="clsRalbetoDsProductType">clsRalbetoDsProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDsProductType
        ' Create return objects.
        Dim dsReturn As clsRalbetoDsProductType = Nothing

        ' The filter rules match GetDataTable with parameters: every value is compared with "=".
        Try
            ' Define SELECT command.
            Dim strSelect As String
            Dim alConditions As New List(Of String)
            strSelect = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Add params to the conditions.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alConditions.Count > 0 Then
                strSelect &= " WHERE " & Join(alConditions.ToArray(), " AND ")
            End If

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                ' As in the table variants, each SqlParameter must be new for each call or
                ' AddRange throws.
                cmRetrieve.Parameters.AddRange(aspParams)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dsReturn = New clsRalbetoDsProductType

                    ' Execute the statement.
                    daParent.Fill(dsReturn, FieldNameProductType)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieves the rows of the data table matching the given parameters into a data set, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to sort by.</param>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="aspParams">Parameters named after the columns to filter on.</param>
    ''' <returns>A <see cref="clsRalbetoDsProductType">clsRalbetoDsProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
                            , ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDsProductType
        ' Create return objects.
        Dim dsReturn As clsRalbetoDsProductType = Nothing

        ' Exact filter plus sort. The WHERE clause is built first because ORDER BY must come last.
        Try
            ' Define SELECT command.
            Dim strSelect As String
            Dim alConditions As New List(Of String)
            strSelect = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Add params to the conditions.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alConditions.Count > 0 Then
                strSelect &= " WHERE " & Join(alConditions.ToArray(), " AND ")
            End If
            ' A Nothing clause passes the check and is appended as is.
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                cmRetrieve.Parameters.AddRange(aspParams)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dsReturn = New clsRalbetoDsProductType

                    ' Execute the statement.
                    daParent.Fill(dsReturn, FieldNameProductType)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieves the rows of the data table matching the given parameters into a data set.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="aspParams">Parameters named after the columns to filter on. String values are compared with LIKE.</param>
    ''' <returns>A <see cref="clsRalbetoDsProductType">clsRalbetoDsProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDsProductType
        ' Create return objects.
        Dim dsReturn As clsRalbetoDsProductType = Nothing

        ' String values become LIKE patterns and other values "=", as in GetDataTableLike.
        Try
            ' Define SELECT command.
            Dim strSelect As String
            Dim alConditions As New List(Of String)
            strSelect = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Add params to the conditions.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' "@ProductType" with value "%Box" matches every type ending in "Box".
                    alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alConditions.Count > 0 Then
                strSelect &= " WHERE " & Join(alConditions.ToArray(), " AND ")
            End If

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                ' The parameter names already passed the '@' check, so every placeholder in the
                ' text has a matching parameter.
                cmRetrieve.Parameters.AddRange(aspParams)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dsReturn = New clsRalbetoDsProductType

                    ' Execute the statement.
                    daParent.Fill(dsReturn, FieldNameProductType)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieves the rows of the data table matching the given parameters into a data set, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to sort by.</param>
    ''' <param name="scConnection">A <see cref="SqlConnection">SqlConnection</see> to the desired database.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction">SqlTransaction</see> object to proccess the statement in, or Nothing.</param>
    ''' <param name="aspParams">Parameters named after the columns to filter on. String values are compared with LIKE.</param>
    ''' <returns>A <see cref="clsRalbetoDsProductType">clsRalbetoDsProductType</see> object filled with data.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String _
                            , ByVal scConnection As SqlConnection _
                            , ByVal stTransaction As SqlTransaction _
                            , ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDsProductType
        ' Create return objects.
        Dim dsReturn As clsRalbetoDsProductType = Nothing

        ' Combines the LIKE filter with a checked ORDER BY. Both are built inside the Try, so any
        ' rejection surfaces as an ApplicationException.
        Try
            ' Define SELECT command.
            Dim strSelect As String
            Dim alConditions As New List(Of String)
            strSelect = "SELECT " _
                        & "[ProductTypeID], " _
                        & "[ProductType] " _
                        & "FROM [ProductType]"

            ' Add params to the conditions.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alConditions.Count > 0 Then
                strSelect &= " WHERE " & Join(alConditions.ToArray(), " AND ")
            End If
            ' Appended after the WHERE clause, which is the order SQL requires.
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create select command.
            Using cmRetrieve As New SqlCommand(strSelect, scConnection, stTransaction)
                cmRetrieve.CommandTimeout = 15
                cmRetrieve.Parameters.AddRange(aspParams)

                ' Execute command.
                Using daParent As New SqlDataAdapter(cmRetrieve)
                    ' Create return object.
                    dsReturn = New clsRalbetoDsProductType

                    ' Execute the statement.
                    daParent.Fill(dsReturn, FieldNameProductType)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw ' Don't trap these errors.
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
        ' Never Nothing when returned. No match leaves the named table empty.
        Return dsReturn
    End Function

    ''' <summary>
    ''' Ensures an ORDER BY clause holds only column names, brackets, commas, dots and sort keywords.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows column names, each with an optional ASC or DESC. "[ProductType]
        ' DESC, ProductTypeID" passes, while quotes, semicolons, hyphens and parentheses are
        ' rejected. Nothing and an empty string pass the check and leave the rows unsorted.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller runs this inside its Try block, so this exception reaches the caller's
            ' caller wrapped in a second ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        Return OrderByTerm(strOrderBy)
    End Function
#End Region

End Class
