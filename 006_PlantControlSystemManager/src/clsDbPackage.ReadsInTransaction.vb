Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPackage
#Region " Public Methods "

#Region " Row Methods "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataRow from the database, using the given parameters.
    '''   The method returns the first row of the loaded table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <param name="aspParams">
    '''   SqlParameters for the SQL command. The ParameterName of every parameter
    '''   must contain a leading "@" and must match the database table-column name.
    ''' </param>
    ''' <returns>clsDrPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams As SqlParameter()) _
                                      As clsDrPackage

        ' declare a datatable to hold the data
        Dim drData As clsDrPackage = Nothing

        Try
            ' create the command
            Dim strCommand As String
            Dim spParameter As SqlParameter

            ' create the sql
            Dim aliFields As New List(Of String)

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' add every filter
            For Each spParameter In aspParams
                ' This check runs while the text is still being built, so a bad name aborts the
                ' call before anything is sent to the server. The ApplicationException raised here
                ' is caught below and wrapped again, so callers find it as the InnerException.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                ' The column name is the parameter name with "@" trimmed from both ends, so
                ' "@fldPackageCode" yields "[fldPackageCode] = @fldPackageCode". The name must
                ' equal a column of Package exactly; any other name reaches SQL Server as an
                ' unknown column and fails when the query runs.
                aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                              " = " & spParameter.ParameterName)
            Next

            ' add where clause
            If aliFields.Count > 0 Then
                ' Filters are joined with AND, so every parameter must match. Two parameters give
                ' "WHERE [fldPackageActive] = @fldPackageActive AND [fldPackageButtonSet] =
                ' @fldPackageButtonSet". With no parameters there is no WHERE and the whole table
                ' is read.
                strCommand += " WHERE " & Join(aliFields.ToArray(), " AND ")
            End If

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' 30 seconds, the same as the SqlCommand default. A query running longer raises a
                ' SqlException, which is wrapped below like any other error. When scConnection has
                ' a pending transaction, stTransaction must be that transaction, otherwise
                ' SqlClient refuses to run the command.
                scCommand.CommandTimeout = 30

                ' add all parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Fill opens scConnection when it is closed and closes it again afterwards; an
                ' already open connection is left open. The objects in aspParams are added to this
                ' command's parameter collection, and a SqlParameter can belong to only one
                ' collection, so every call needs its own parameter objects.
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtPackage
                        ' fill the datatable
                        sdAdapter.Fill(dtData)

                        ' return the correct record (if any)
                        If dtData.Rows.Count > 0 Then
                            ' Only the first row is kept. The query has no ORDER BY, so when there
                            ' are no parameters, or the filters match several rows, which row
                            ' comes first is not defined. The cast holds only while clsDtPackage
                            ' creates its rows as clsDrPackage.
                            drData = CType(dtData.Rows(0), clsDrPackage)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so it keeps its own type instead of being
            ' wrapped into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other error, including a failed parameter check above, is wrapped here with
            ' the original exception kept as InnerException and its message appended after the
            ' colon.
            Throw New ApplicationException("clsDbPackage.GetDataRow: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        ' Nothing when no row matched; callers must test for it before use.
        Return drData
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataRow from the database, using the given parameters.
    '''   The method returns the first row of the loaded table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <param name="aspParams">
    '''   SqlParameters for the SQL command. The ParameterName of every parameter
    '''   must contain a leading "@" and must match the database table-column name.
    ''' </param>
    ''' <returns>clsDrPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams As SqlParameter()) _
                                          As clsDrPackage

        ' declare a datatable to hold the data
        Dim drData As clsDrPackage = Nothing

        ' Works like GetDataRow above, except that String values are matched with LIKE instead of
        ' "=".
        Try
            ' create the command
            Dim strCommand As String
            Dim spParameter As SqlParameter

            ' create the sql
            Dim aliFields As New List(Of String)

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' add every filter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                ' Only a parameter whose Value is a String is compared with LIKE. Boolean,
                ' numeric, date or DBNull values fall through to an exact "=" match. The caller
                ' supplies any wildcards: "Box%" matches every value starting with "Box". Because
                ' "_" inside a value matches any single character, a code containing an underscore
                ' can match other codes as well.
                If TypeOf spParameter.Value Is String Then
                    aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                                  " LIKE " & spParameter.ParameterName)
                Else
                    aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                                  " = " & spParameter.ParameterName)
                End If
            Next

            ' add where clause
            If aliFields.Count > 0 Then
                strCommand += " WHERE " & Join(aliFields.ToArray(), " AND ")
            End If

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' add all parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtPackage
                        ' fill the datatable
                        sdAdapter.Fill(dtData)

                        ' return the correct record (if any)
                        If dtData.Rows.Count > 0 Then
                            ' As in GetDataRow, only the first row is kept and its order is not
                            ' defined when several rows match the patterns.
                            drData = CType(dtData.Rows(0), clsDrPackage)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataRow: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        ' Nothing when no row matched the patterns.
        Return drData
    End Function

    ''' <summary>
    ''' Reads the Package rows whose fldPackageCode equals strfldPackageCode and returns the first,
    ''' or Nothing when none is found. No parameter names are checked and no filter text is built;
    ''' the WHERE clause is fixed.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal strfldPackageCode As String) _
                                          As clsDrPackage

        ' declare a datatable to hold the data
        Dim drData As clsDrPackage = Nothing

        Try
            ' create the command
            Dim strCommand As String

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package] WHERE [fldPackageCode] = @fldPackageCode"

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' AddWithValue infers the type from the String, so the code is sent as nvarchar. A
                ' strfldPackageCode of Nothing is not sent as NULL: the parameter carries no
                ' value, the query fails, and the error is wrapped below.
                scCommand.CommandTimeout = 30

                ' add all parameter(s)
                scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtPackage
                        ' fill the datatable
                        sdAdapter.Fill(dtData)

                        ' return the correct record (if any)
                        If dtData.Rows.Count > 0 Then
                            ' If more than one row carries the code, only the first one read is
                            ' returned.
                            drData = CType(dtData.Rows(0), clsDrPackage)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataRow: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        ' Nothing when the code is not found.
        Return drData
    End Function

#End Region

#Region " Table Methods "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataTable from the database.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <returns>clsDtPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDtPackage

        ' declare a datatable to hold the data
        Dim dtData As clsDtPackage

        Try
            ' create the command
            Dim strCommand As String

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    ' A new table is created on every call. On success an empty result gives an
                    ' empty table, never Nothing.
                    dtData = New clsDtPackage
                    sdAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataTable from the database, sorted on strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">String containing the complete ORDERBY clause.</param>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <returns>clsDtPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction) As clsDtPackage

        ' declare a datatable to hold the data
        Dim dtData As clsDtPackage

        ' strOrderBy is placed after the ORDER BY keyword exactly as given, so it must hold only
        ' the sort list, e.g. "[fldPackageDescription] DESC, [fldPackageCode]". An empty list
        ' leaves the rows unsorted; an invalid list makes the query fail, and that error is
        ' wrapped below.
        Try
            ' create the command
            Dim strCommand As String

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package] ORDER BY " & OrderByTerm(strOrderBy)

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtPackage
                    sdAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataTable from the database, using the given parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <param name="aspParams">
    '''   SqlParameters for the SQL command. The ParameterName of every parameter
    '''   must contain a leading "@" and must match the database table-column name.
    ''' </param>
    ''' <returns>clsDtPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams As SqlParameter()) _
                                        As clsDtPackage

        ' declare a datatable to hold the data
        Dim dtData As clsDtPackage

        Try
            ' create the command
            Dim strCommand As String
            Dim spParameter As SqlParameter

            ' create the sql
            Dim aliFields As New List(Of String)

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' add every filter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                              " = " & spParameter.ParameterName)
            Next

            ' add where clause
            If aliFields.Count > 0 Then
                strCommand += " WHERE " & Join(aliFields.ToArray(), " AND ")
            End If

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' add all parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtPackage
                    sdAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataTable from the database, using the given parameters,
    '''   sorted on strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">String containing the ORDERBY clause.</param>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <param name="aspParams">
    '''   SqlParameters for the SQL command. The ParameterName of every parameter
    '''   must contain a leading "@" and must match the database table-column name.
    ''' </param>
    ''' <returns>clsDtPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams As SqlParameter()) _
                                            As clsDtPackage

        ' declare a datatable to hold the data
        Dim dtData As clsDtPackage

        Try
            ' create the command
            Dim strCommand As String
            Dim spParameter As SqlParameter

            ' create the sql
            Dim aliFields As New List(Of String)

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' add every filter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                ' Same name rule as in GetDataRow: the trimmed parameter name is used as the
                ' column name.
                aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                              " = " & spParameter.ParameterName)
            Next

            ' add where clause
            If aliFields.Count > 0 Then
                ' The ORDER BY from strOrderBy is appended only after this WHERE clause; SQL
                ' Server rejects ORDER BY in front of WHERE, so these two steps must stay in this
                ' order.
                strCommand += " WHERE " & Join(aliFields.ToArray(), " AND ")
            End If

            ' add sort order
            strCommand += " ORDER BY " & OrderByTerm(strOrderBy)

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' add all parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtPackage
                    sdAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataTable from the database, using the given parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <param name="aspParams">
    '''   SqlParameters for the SQL command. The ParameterName of every parameter
    '''   must contain a leading "@" and must match the database table-column name.
    ''' </param>
    ''' <returns>clsDtPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams As SqlParameter()) _
                                            As clsDtPackage

        ' declare a datatable to hold the data
        Dim dtData As clsDtPackage

        Try
            ' create the command
            Dim strCommand As String
            Dim spParameter As SqlParameter

            ' create the sql
            Dim aliFields As New List(Of String)

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' add every filter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                ' Same split as in GetDataRowLike: String values become LIKE patterns, all other
                ' values exact matches.
                If TypeOf spParameter.Value Is String Then
                    aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                                  " LIKE " & spParameter.ParameterName)
                Else
                    aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                                  " = " & spParameter.ParameterName)
                End If
            Next

            ' add where clause
            If aliFields.Count > 0 Then
                strCommand += " WHERE " & Join(aliFields.ToArray(), " AND ")
            End If

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' add all parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtPackage
                    sdAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataTable from the database, using the given parameters.
    '''   sorted on strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">String containing the complete ORDERBY clause.</param>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <param name="aspParams">
    '''   SqlParameters for the SQL command. The ParameterName of every parameter
    '''   must contain a leading "@" and must match the database table-column name.
    ''' </param>
    ''' <returns>clsDtPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams As SqlParameter()) _
                                                As clsDtPackage

        ' declare a datatable to hold the data
        Dim dtData As clsDtPackage

        Try
            ' create the command
            Dim strCommand As String
            Dim spParameter As SqlParameter

            ' create the sql
            Dim aliFields As New List(Of String)

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' add every filter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                ' String values become LIKE patterns, all others exact matches; the sort list is
                ' appended after the resulting WHERE clause.
                If TypeOf spParameter.Value Is String Then
                    aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                                  " LIKE " & spParameter.ParameterName)
                Else
                    aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                                  " = " & spParameter.ParameterName)
                End If
            Next

            ' add where clause
            If aliFields.Count > 0 Then
                ' With no parameters this is skipped and ORDER BY follows FROM directly, so the
                ' whole table is returned sorted.
                strCommand += " WHERE " & Join(aliFields.ToArray(), " AND ")
            End If

            ' add sort order
            strCommand += " ORDER BY " & OrderByTerm(strOrderBy)

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' add all parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtPackage
                    sdAdapter.Fill(dtData)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Returns every Package row whose fldPackageCode equals strfldPackageCode as a table; an
    ''' unknown code gives an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal strfldPackageCode As String) _
                                          As clsDtPackage

        ' declare a datatable to hold the data
        Dim dtData As clsDtPackage

        Try
            ' create the command
            Dim strCommand As String

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package] WHERE [fldPackageCode] = @fldPackageCode"

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' As in the row overload, a strfldPackageCode of Nothing is not sent as NULL and
                ' makes the query fail.
                scCommand.CommandTimeout = 30

                ' add all parameter(s)
                scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtPackage
                    sdAdapter.Fill(dtData)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function


    ''' <summary>
    ''' Same fixed filter as the overload above, with strOrderBy appended after the WHERE clause
    ''' exactly as given.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal strfldPackageCode As String) _
                                          As clsDtPackage

        ' declare a datatable to hold the data
        Dim dtData As clsDtPackage

        Try
            ' create the command
            Dim strCommand As String

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package] WHERE [fldPackageCode] = @fldPackageCode" & " ORDER BY " & OrderByTerm(strOrderBy)

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' A strfldPackageCode of Nothing makes the query fail here as well, and the error
                ' is wrapped below.
                scCommand.CommandTimeout = 30

                ' add all parameter(s)
                scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtPackage
                    sdAdapter.Fill(dtData)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function

#End Region

#Region " Dataset Methods "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataset from the database.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <returns>clsDsPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsDsPackage

        ' declare a DataSet to hold the data
        Dim dsData As clsDsPackage

        Try
            ' create the command
            Dim strCommand As String

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    ' A new DataSet is created on every call, so the table holds only the rows of
                    ' this query.
                    dsData = New clsDsPackage
                    ' Rows go into the table named "Package". If clsDsPackage holds no table of
                    ' that name, Fill adds a new one and the rows land there instead.
                    sdAdapter.Fill(dsData, "Package")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataset from the database, sorted on strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">String containing the complete ORDERBY clause.</param>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <returns>clsDsPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) As clsDsPackage

        ' declare a DataSet to hold the data
        Dim dsData As clsDsPackage

        ' strOrderBy must hold only the sort list without the ORDER BY keyword, which is added
        ' here.
        Try
            ' create the command
            Dim strCommand As String

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package] ORDER BY " & OrderByTerm(strOrderBy)

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsPackage
                    sdAdapter.Fill(dsData, "Package")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataset from the database, using the given parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <param name="aspParams">
    '''   SqlParameters for the SQL command. The ParameterName of every parameter
    '''   must contain a leading "@" and must match the database table-column name.
    ''' </param>
    ''' <returns>clsDsPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams As SqlParameter()) _
                                      As clsDsPackage

        ' declare a DataSet to hold the data
        Dim dsData As clsDsPackage

        Try
            ' create the command
            Dim strCommand As String
            Dim spParameter As SqlParameter

            ' create the sql
            Dim aliFields As New List(Of String)

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' add every filter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                              " = " & spParameter.ParameterName)
            Next

            ' add where clause
            If aliFields.Count > 0 Then
                ' Filters are joined with AND; with no parameters the whole table is read into the
                ' DataSet.
                strCommand += " WHERE " & Join(aliFields.ToArray(), " AND ")
            End If

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' add all parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsPackage
                    sdAdapter.Fill(dsData, "Package")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataset from the database, using the given parameters,
    '''   sorted on strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">String containing the complete ORDERBY clause.</param>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <param name="aspParams">
    '''   SqlParameters for the SQL command. The ParameterName of every parameter
    '''   must contain a leading "@" and must match the database table-column name.
    ''' </param>
    ''' <returns>clsDsPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams As SqlParameter()) _
                                          As clsDsPackage

        ' declare a DataSet to hold the data
        Dim dsData As clsDsPackage

        Try
            ' create the command
            Dim strCommand As String
            Dim spParameter As SqlParameter

            ' create the sql
            Dim aliFields As New List(Of String)

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' add every filter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                              " = " & spParameter.ParameterName)
            Next

            ' add where clause
            If aliFields.Count > 0 Then
                ' The WHERE clause must come before the ORDER BY appended next.
                strCommand += " WHERE " & Join(aliFields.ToArray(), " AND ")
            End If

            ' add sort order
            strCommand += " ORDER BY " & OrderByTerm(strOrderBy)

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' add all parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsPackage
                    sdAdapter.Fill(dsData, "Package")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Loads the dataset from the database, using the given parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used (can be Nothing).</param>
    ''' <param name="aspParams">
    '''   SqlParameters for the SQL command. The ParameterName of every parameter
    '''   must contain a leading "@" and must match the database table-column name.
    ''' </param>
    ''' <returns>clsDsPackage</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams As SqlParameter()) _
                                          As clsDsPackage

        ' declare a DataSet to hold the data
        Dim dsData As clsDsPackage

        Try
            ' create the command
            Dim strCommand As String
            Dim spParameter As SqlParameter

            ' create the sql
            Dim aliFields As New List(Of String)

            ' build the command
            strCommand = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"

            ' add every filter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                ' String values become LIKE patterns with caller-supplied wildcards; all other
                ' values, including DBNull, are exact matches.
                If TypeOf spParameter.Value Is String Then
                    aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                                  " LIKE " & spParameter.ParameterName)
                Else
                    aliFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & _
                                  " = " & spParameter.ParameterName)
                End If
            Next

            ' add where clause
            If aliFields.Count > 0 Then
                strCommand += " WHERE " & Join(aliFields.ToArray(), " AND ")
            End If

            ' define and fill the datatable
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' add all parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsPackage
                    ' Rows go into the table named "Package", as in GetDataSet.
                    sdAdapter.Fill(dsData, "Package")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data " & _
                                           "from table ""Package"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

#End Region

#End Region
End Class
