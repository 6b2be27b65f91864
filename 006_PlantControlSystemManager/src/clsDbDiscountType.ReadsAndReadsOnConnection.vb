Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDiscountType

#Region " Constants "

#End Region ' Constants

#Region " Enumerations "

#End Region ' Enumerations

#Region " Select "

    ''' <summary>
    ''' Returns a data set of DiscountType rows whose columns match every parameter, using LIKE for
    ''' string values and "=" for all others. This is the only method here that opens and closes its
    ''' own connection from Connection.PcsConnectionString. The SqlParameter objects themselves are
    ''' added to the command, and ADO.NET refuses a parameter that another command's collection
    ''' already holds.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsDiscountType

        Dim dsData As clsDsDiscountType

        Try
            Dim strCommandText As String
            Dim asCriteria As New List(Of String)

            ' Specify the Sql command to select records given the parameters.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Add Where clause to the Sql command if any parameters were specified.
            For Each spParam As SqlParameter In aspParams
                ' The parameter name without its "@" becomes the column name in the WHERE clause,
                ' so each name must be "@" plus an existing DiscountType column, such as
                ' "@fldDiscountTypeActive". This check is inside the Try, so the caller receives
                ' its exception wrapped in the outer ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    ' String values are compared with LIKE, so the caller puts any % or _
                    ' wildcards into the value itself. A string without wildcards works as an
                    ' equality test. Trim removes "@" only from the two ends of the name.
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every value that is not a String gets "=", including Nothing, DBNull,
                    ' numbers and Booleans.
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asCriteria.Count > 0 Then
                ' Criteria are joined with AND, so a row must match every parameter. With no
                ' parameters there is no WHERE clause and every row comes back. Example:
                ' "@fldDiscountTypeActive" = True and "@fldDiscountTypeDescription" = "Staff%"
                ' give " WHERE [fldDiscountTypeActive] = @fldDiscountTypeActive AND
                ' [fldDiscountTypeDescription] LIKE @fldDiscountTypeDescription".
                strCommandText &= " WHERE " & Join(SourceArray:=asCriteria.ToArray, Delimiter:=" AND ")
            End If

            ' Make a connection to the Sql Server database.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the connection.
                scConnection.Open()

                ' Instantiate a command object.
                Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                    ' Set the timeout.
                    scCommand.CommandTimeout = 30

                    ' Pass the parameters into the command.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Execute the command and fill the dataset.
                    Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                        ' The data set is created inside the Using blocks. It is still returned
                        ' after the connection closes because the filled rows stay in memory.
                        dsData = New clsDsDiscountType
                        ' The adapter maps the source name "DiscountType" to the data set table
                        ' with the same name. If clsDsDiscountType has no table by that name, Fill
                        ' adds a new table instead of filling the typed one.
                        sdaAdapter.Fill(dataSet:=dsData, srcTable:="DiscountType")
                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that callers still see an abort rather
            ' than an ApplicationException.
            Throw

        Catch exError As Exception
            ' Every other failure is wrapped with the table name, and the original exception stays
            ' as InnerException. This includes a bad parameter name, a SQL error and a failed
            ' connection.
            Throw New ApplicationException("clsDbDiscountType.GetRecord: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try

        ' This line is reached only after a successful Fill, so dsData is always assigned here.
        Return dsData
    End Function

    ''' <summary>
    ''' Queries the database for the first row of data from the database/table.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection) _
        As clsDbDiscountType.clsDrDiscountType
        ' Stays Nothing when the table is empty, and that is what callers get when there is no
        ' row.
        Dim drDataRow As clsDrDiscountType = Nothing

        Try
            Dim strCommandText As String

            ' Specify the Sql command.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Using dtDataTable As New clsDtDiscountType
                        ' If scConnection is closed, the adapter opens it and closes it again
                        ' after the fill. An open connection is left open, so the caller keeps
                        ' control of its state.
                        sdaAdapter.Fill(dataTable:=dtDataTable)
                        ' With no ORDER BY, SQL Server decides which row comes first.
                        If dtDataTable.Rows.Count > 0 Then
                            ' The cast relies on clsDtDiscountType creating its rows as
                            ' clsDrDiscountType. Any other row type throws InvalidCastException,
                            ' which the catch below wraps.
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDbDiscountType.clsDrDiscountType)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal every parameter value, or Nothing if none match.
    ''' Strings are compared with "=", not LIKE, so % and _ in them are matched as plain characters.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDbDiscountType.clsDrDiscountType
        Dim drDataRow As clsDrDiscountType = Nothing

        Try
            Dim strCommandText As String
            Dim asCriteria As New List(Of String)

            ' Specify the Sql command to select records given the parameters.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Add Where clause to the Sql command if any parameters were specified.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, "@fldDiscountTypeID" gives "[fldDiscountTypeID] =
                ' @fldDiscountTypeID".
                asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asCriteria.Count > 0 Then
                ' With no parameters there is no WHERE clause, so the first row of the whole table
                ' is returned.
                strCommandText &= " WHERE " & Join(SourceArray:=asCriteria.ToArray, Delimiter:=" AND ")
            End If

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Pass the parameters into the command.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Using dtDataTable As New clsDtDiscountType
                        sdaAdapter.Fill(dataTable:=dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDbDiscountType.clsDrDiscountType)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Works like GetDataRow with parameters, except that string values are matched with LIKE.
    ''' Returns the first matching row, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDbDiscountType.clsDrDiscountType
        Dim drDataRow As clsDrDiscountType = Nothing

        Try
            Dim strCommandText As String
            Dim asCriteria As New List(Of String)

            ' Specify the Sql command to select records given the parameters.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Add Where clause to the Sql command if any parameters were specified.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a String value switches to LIKE. A number, Boolean, Nothing or DBNull stays
                ' on "=".
                If TypeOf spParam.Value Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asCriteria.Count > 0 Then
                strCommandText &= " WHERE " & Join(SourceArray:=asCriteria.ToArray, Delimiter:=" AND ")
            End If

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Pass the parameters into the command.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Using dtDataTable As New clsDtDiscountType
                        sdaAdapter.Fill(dataTable:=dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDbDiscountType.clsDrDiscountType)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Queries the database for a row of data from the database/table given its primary key value.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldDiscountTypeID As Long) _
        As clsDbDiscountType.clsDrDiscountType
        ' Stays Nothing when no row has this key.
        Dim drDataRow As clsDrDiscountType = Nothing

        Try
            ' The key is passed as a parameter, and AddWithValue infers bigint from the Long
            ' value.
            Dim strCommandText As String

            ' Specify the Sql command to select the record given its key.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Add the specified parameters.
                scCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID) ' KeyField     - Long 

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Using dtDataTable As New clsDtDiscountType
                        sdaAdapter.Fill(dataTable:=dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDbDiscountType.clsDrDiscountType)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Returns every DiscountType row in a new table that the caller owns. When there are no rows
    ''' it returns an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection) _
        As clsDbDiscountType.clsDtDiscountType
        Try
            Dim strCommandText As String

            ' Specify the Sql command.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    ' Declared without Using because it is returned. The Using blocks dispose only
                    ' the adapter and the command.
                    Dim dtDataTable As New clsDtDiscountType
                    sdaAdapter.Fill(dataTable:=dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' strOrderBy goes into the command text exactly as written, not as a parameter. It must be a
    ''' valid ORDER BY list such as "[fldDiscountTypeDescription] DESC". An empty string leaves
    ''' the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) _
        As clsDbDiscountType.clsDtDiscountType
        Try
            Dim strCommandText As String

            ' Specify the Sql command with its "Order By".
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] ORDER BY " & OrderByTerm(strOrderBy)

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Dim dtDataTable As New clsDtDiscountType
                    sdaAdapter.Fill(dataTable:=dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every parameter value, using "=" even for strings. With
    ''' no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDbDiscountType.clsDtDiscountType
        Try
            Dim strCommandText As String
            Dim asCriteria As New List(Of String)

            ' Specify the Sql command to select records given the parameters.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Add Where clause to the Sql command if any parameters were specified.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asCriteria.Count > 0 Then
                strCommandText &= " WHERE " & Join(SourceArray:=asCriteria.ToArray, Delimiter:=" AND ")
            End If

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Pass the parameters into the command.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Dim dtDataTable As New clsDtDiscountType
                    sdaAdapter.Fill(dataTable:=dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Filters like GetDataTable with parameters, then sorts by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDbDiscountType.clsDtDiscountType
        Try
            Dim strCommandText As String
            Dim asCriteria As New List(Of String)

            ' Specify the Sql command to select records given the parameters.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Add Where clause to the Sql command if any parameters were specified.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asCriteria.Count > 0 Then
                strCommandText &= " WHERE " & Join(SourceArray:=asCriteria.ToArray, Delimiter:=" AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is added only after the criteria.
            ' strOrderBy is inserted as raw SQL text.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Pass the parameters into the command.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Dim dtDataTable As New clsDtDiscountType
                    sdaAdapter.Fill(dataTable:=dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows that match every parameter, using LIKE for strings so the caller's
    ''' wildcards apply. When nothing matches it returns an empty table.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDbDiscountType.clsDtDiscountType
        Try
            Dim strCommandText As String
            Dim asCriteria As New List(Of String)

            ' Specify the Sql command to select records given the parameters.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Add Where clause to the Sql command if any parameters were specified.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asCriteria.Count > 0 Then
                strCommandText &= " WHERE " & Join(SourceArray:=asCriteria.ToArray, Delimiter:=" AND ")
            End If

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Pass the parameters into the command.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Dim dtDataTable As New clsDtDiscountType
                    sdaAdapter.Fill(dataTable:=dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE criteria of GetDataTableLike with the strOrderBy sort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDbDiscountType.clsDtDiscountType
        Try
            Dim strCommandText As String
            Dim asCriteria As New List(Of String)

            ' Specify the Sql command to select records given the parameters.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Add Where clause to the Sql command if any parameters were specified.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asCriteria.Count > 0 Then
                strCommandText &= " WHERE " & Join(SourceArray:=asCriteria.ToArray, Delimiter:=" AND ")
            End If

            ' Added after the WHERE clause because SQL requires that order. strOrderBy is not a
            ' parameter.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Pass the parameters into the command.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Dim dtDataTable As New clsDtDiscountType
                    sdaAdapter.Fill(dataTable:=dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Queries the database for a datatable of data given the primary key value.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldDiscountTypeID As Long) _
        As clsDbDiscountType.clsDtDiscountType
        ' Returns a table holding the rows with this key, or an empty table when none have it.
        ' Unlike GetDataRow, it never returns Nothing.
        Try
            Dim strCommandText As String

            ' Specify the Sql command to select the record given its key.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Add the specified parameters.
                scCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID) ' KeyField     - Long 

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Dim dtDataTable As New clsDtDiscountType
                    sdaAdapter.Fill(dataTable:=dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Queries the database for a datatable of data given the primary key value.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldDiscountTypeID As Long) _
        As clsDbDiscountType.clsDtDiscountType
        ' The sort runs only over the rows that have this key.
        Try
            Dim strCommandText As String

            ' Specify the Sql command to select the record given its key.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID ORDER BY " & OrderByTerm(strOrderBy)

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Add the specified parameters.
                scCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID) ' KeyField     - Long 

                ' Execute the command and fill the datatable.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Dim dtDataTable As New clsDtDiscountType
                    sdaAdapter.Fill(dataTable:=dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row in a new clsDsDiscountType, filled into its "DiscountType" table. The
    ''' caller's connection is used in whatever state it is in.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection) _
        As clsDsDiscountType
        Try
            Dim strCommandText As String

            ' Specify the Sql command.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Execute the command and fill the dataset.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Dim dsDataSet As New clsDsDiscountType
                    ' The source name must match the typed table's name so that the rows land in
                    ' that table.
                    sdaAdapter.Fill(dataSet:=dsDataSet, srcTable:="DiscountType")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows sorted by strOrderBy, which goes into the SQL text unchanged.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) _
        As clsDsDiscountType
        Try
            Dim strCommandText As String

            ' Specify the Sql command with its "Order By".
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] ORDER BY " & OrderByTerm(strOrderBy)

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Execute the command and fill the dataset.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Dim dsDataSet As New clsDsDiscountType
                    sdaAdapter.Fill(dataSet:=dsDataSet, srcTable:="DiscountType")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set of rows whose columns equal every parameter value. Strings use "=", not
    ''' LIKE, and with no parameters every row is returned.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDsDiscountType
        Try
            Dim strCommandText As String
            Dim asCriteria As New List(Of String)

            ' Specify the Sql command to select records given the parameters.
            strCommandText = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"

            ' Add Where clause to the Sql command if any parameters were specified.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asCriteria.Count > 0 Then
                strCommandText &= " WHERE " & Join(SourceArray:=asCriteria.ToArray, Delimiter:=" AND ")
            End If

            ' Instantiate a command object.
            Using scCommand As New SqlCommand(cmdText:=strCommandText, connection:=scConnection)
                ' Set the timeout.
                scCommand.CommandTimeout = 30

                ' Pass the parameters into the command.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the command and fill the dataset.
                Using sdaAdapter As New SqlDataAdapter(selectCommand:=scCommand)
                    Dim dsDataSet As New clsDsDiscountType
                    sdaAdapter.Fill(dataSet:=dsDataSet, srcTable:="DiscountType")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & _
                                           exError.Message, exError)
        End Try
    End Function

#End Region ' Select

End Class
