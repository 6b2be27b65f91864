Imports Infragistics.Win.UltraWinGrid
Imports Valtatia.Controls.Extensions
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSupplier

#Region " Data Retrieval Methods "

    ''' <summary>
    ''' Rejects sort expressions that could end or comment out the statement
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY expression</param>
    ''' <returns>The unchanged ORDER BY expression</returns>
    Private Shared Function ValidateSupplierOrderBy(ByVal strOrderBy As String) As String
        ' Only a comma-separated list of column names, each optionally followed by ASC or DESC, is
        ' accepted. Unknown column names are passed through unchanged and fail only when the query
        ' runs. Nothing or blank text leaves the rows unsorted.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
                SortListOrBlankPattern) Then
            ' Every caller runs this check inside its Try block, so the caller receives this
            ' wrapped in an ApplicationException.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' The expression is used as raw SQL text, so columns must be written as they appear in the
        ' query, e.g. "[fldSupplierName] DESC, [fldSupplierCode]".
        Return OrderByTerm(strOrderBy)
    End Function

    ''' <summary>
    ''' Gets a single Supplier as a Supplier DataRow
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <param name="aspParams">A variable number of SqlParameter objects that specify
    ''' the data to be fetched</param>
    ''' <returns>A single Supplier as a Supplier DataRow</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrSupplier

        ' Each parameter name, without its '@', is used as the column to compare, and all
        ' conditions are joined with AND. With no parameters there is no WHERE clause, and the
        ' first row of the whole table is returned.
        Dim strSQL As String
        Dim drReturn As clsDrSupplier = Nothing
        ' The ThreadAbortException clause must stay ahead of the general Catch. VB uses the first
        ' clause that matches, and the general one would wrap it.
        Try
            Dim pList As New List(Of String)

            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"
            ' For example, @fldSupplierState and @fldSupplierActive give "WHERE [fldSupplierState]
            ' = @fldSupplierState AND [fldSupplierActive] = @fldSupplierActive".
            For Each p As SqlParameter In aspParams
                ' This throw is inside the Try, so it reaches the caller wrapped by the general
                ' Catch below.
                If p.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' Trim strips every leading and trailing '@', so "@fldSupplierCode" becomes the
                ' column "[fldSupplierCode]". The name is not checked against the column list, and
                ' an unknown name fails when the query runs.
                pList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & p.ParameterName)
            Next
            If pList.Count > 0 Then
                strSQL &= " WHERE " & Join(pList.ToArray, " AND ")
            End If

            ' The command, the adapter and the table are disposed on every exit path, including
            ' when Fill throws.
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                ' The value is in seconds, and 30 is the same as the SqlCommand default.
                cmdToExecute.CommandTimeout = 30
                ' The caller's SqlParameter objects become members of this command's collection.
                ' ADO.NET rejects a parameter that already belongs to another command, so each
                ' call needs fresh parameter objects.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)
                    Using dt As clsDtSupplier = New clsDtSupplier

                        ' If the connection is closed, Fill opens it and closes it again
                        ' afterwards; an open connection is left open. Result columns are matched
                        ' to the typed table by name.
                        daAdapter.Fill(dt)
                        ' Only the first row is kept and any further matches are dropped. There is
                        ' no ORDER BY, so which row comes first is up to the server. With no match
                        ' the function returns Nothing.
                        If dt.Rows.Count > 0 Then
                            ' This cast holds only if clsDtSupplier creates its rows as
                            ' clsDrSupplier.
                            drReturn = CType(dt.Rows(0), clsDrSupplier)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            ' Every other failure, such as a SqlException or the missing-'@' check, is rethrown
            ' with the method name prefix, and the original is kept as InnerException.
            Throw New ApplicationException("clsDbSupplier.GetDataRow: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Gets a single Supplier as a Supplier DataRow
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <param name="aspParams">A variable number of SqlParameter objects that specify
    ''' the data to be fetched</param>
    ''' <returns>A single Supplier as a Supplier DataRow</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrSupplier

        ' This works like the ParamArray GetDataRow, but a String value is compared with LIKE, so
        ' the caller supplies any wildcards ("Steel%" matches names starting with Steel). Values
        ' of any other type, including Nothing and DBNull, are compared with =.
        Dim strSQL As String
        Dim drReturn As clsDrSupplier = Nothing
        Try
            Dim pList As New List(Of String)

            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"
            For Each p As SqlParameter In aspParams
                If p.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' The test is on the runtime type of Value, not on the parameter's SqlDbType.
                If TypeOf p.Value Is String Then
                    pList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & _
                      "] LIKE " & p.ParameterName)
                Else
                    pList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & p.ParameterName)
                End If
            Next
            If pList.Count > 0 Then
                strSQL &= " WHERE " & Join(pList.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)
                    Using dt As clsDtSupplier = New clsDtSupplier

                        daAdapter.Fill(dt)
                        ' Only the first match is kept; Nothing is returned when no row matches.
                        If dt.Rows.Count > 0 Then
                            drReturn = CType(dt.Rows(0), clsDrSupplier)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataRow: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Gets a single Supplier as a Supplier DataRow
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <param name="strfldSupplierCode">Parameter for WHERE clause</param>
    ''' <returns>A single Supplier as a Supplier DataRow</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal strfldSupplierCode As String) As clsDrSupplier

        ' This looks up by supplier code alone. If several rows share the code, only the first one
        ' returned is used, and if none match the result is Nothing.
        Dim strSQL As String
        Dim drReturn As clsDrSupplier = Nothing
        Try
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]" & " WHERE " & _
                "[fldSupplierCode] = @fldSupplierCode"

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers NVarChar from the String. A Nothing code leaves the
                ' parameter without a value, which SQL Server reports as not supplied, and that
                ' error comes back wrapped.
                cmdToExecute.Parameters.AddWithValue("@fldSupplierCode", _
                    strfldSupplierCode)

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)
                    Using dt As clsDtSupplier = New clsDtSupplier

                        daAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drReturn = CType(dt.Rows(0), clsDrSupplier)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataRow: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Gets a DataTable containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <returns>A DataTable containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) _
            As clsDtSupplier

        ' This returns every row, with no filter and no defined order. On failure the exception is
        ' rethrown, so no partly filled table is ever returned.
        Dim strSQL As String
        Dim dtReturn As clsDtSupplier
        Try
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    ' The new table is handed to the caller, so it is not in a Using block, and
                    ' disposing it is up to the caller.
                    dtReturn = New clsDtSupplier
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Gets a DataTable containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <returns>A DataTable containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) _
            As clsDtSupplier

        ' This is the same query as GetDataTable with strOrderBy appended after ORDER BY. The
        ' check runs while the SQL is built inside the Try, so a refused expression surfaces as an
        ' ApplicationException.
        Dim strSQL As String
        Dim dtReturn As clsDtSupplier
        Try
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]" & " ORDER BY " & ValidateSupplierOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    ' The caller owns the returned table, as in GetDataTable.
                    dtReturn = New clsDtSupplier
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function


    ''' <summary>
    ''' Gets a DataTable containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <param name="aspParams">A variable number of SqlParameter objects that specify
    ''' the data to be fetched</param>
    ''' <returns>A DataTable containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtSupplier

        ' This uses the same filter rules as the ParamArray GetDataRow but returns all matching
        ' rows. With no parameters the whole table is returned, and with no match the table is
        ' empty rather than Nothing.
        Dim strSQL As String
        Dim dtReturn As clsDtSupplier
        Try
            Dim pList As New List(Of String)

            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"
            For Each p As SqlParameter In aspParams
                If p.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' The parameter name doubles as the column name, as in GetDataRow.
                pList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & p.ParameterName)
            Next
            If pList.Count > 0 Then
                strSQL &= " WHERE " & Join(pList.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                ' The parameter objects stay attached to this command, so they cannot be passed to
                ' another call.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    dtReturn = New clsDtSupplier
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function


    ''' <summary>
    ''' Gets a DataTable containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <param name="aspParams">A variable number of SqlParameter objects that specify
    ''' the data to be fetched</param>
    ''' <returns>A DataTable containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtSupplier

        ' This filters as the ParamArray GetDataTable does, then sorts by strOrderBy.
        Dim strSQL As String
        Dim dtReturn As clsDtSupplier
        Try
            Dim pList As New List(Of String)

            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"
            For Each p As SqlParameter In aspParams
                If p.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                pList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & p.ParameterName)
            Next
            ' The WHERE clause must be in place before ORDER BY is appended next, because SQL
            ' Server rejects the other order.
            If pList.Count > 0 Then
                strSQL &= " WHERE " & Join(pList.ToArray, " AND ")
            End If

            'Sort the Table 
            strSQL = strSQL & " ORDER BY " & ValidateSupplierOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                ' Parameters are bound after the text is complete; only names used in the WHERE
                ' clause are referenced.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    dtReturn = New clsDtSupplier
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Gets a DataTable containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <param name="aspParams">A variable number of SqlParameter objects that specify
    ''' the data to be fetched</param>
    ''' <returns>A DataTable containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtSupplier

        ' This works like GetDataTable, but String values use LIKE and must carry their own
        ' wildcards, while other values use =. For example, @fldSupplierName = "%Steel%" and
        ' @fldSupplierActive = True give "WHERE [fldSupplierName] LIKE @fldSupplierName AND
        ' [fldSupplierActive] = @fldSupplierActive".
        Dim strSQL As String
        Dim dtReturn As clsDtSupplier
        Try
            Dim pList As New List(Of String)

            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"
            For Each p As SqlParameter In aspParams
                If p.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' A String with no % or _ still goes through LIKE rather than =.
                If TypeOf p.Value Is String Then
                    pList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & _
                    "] LIKE " & p.ParameterName)
                Else
                    pList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & p.ParameterName)
                End If

            Next
            If pList.Count > 0 Then
                strSQL &= " WHERE " & Join(pList.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    dtReturn = New clsDtSupplier
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Gets a DataTable containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <param name="aspParams">A variable number of SqlParameter objects that specify
    ''' the data to be fetched</param>
    ''' <returns>A DataTable containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtSupplier

        ' This uses LIKE filtering as in GetDataTableLike, then sorts by strOrderBy.
        Dim strSQL As String
        Dim dtReturn As clsDtSupplier
        Try
            Dim pList As New List(Of String)

            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"
            For Each p As SqlParameter In aspParams
                If p.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                If TypeOf p.Value Is String Then
                    pList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & _
                    "] LIKE " & p.ParameterName)
                Else
                    pList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & p.ParameterName)
                End If

            Next
            If pList.Count > 0 Then
                strSQL &= " WHERE " & Join(pList.ToArray, " AND ")
            End If

            ' This follows the WHERE clause and is validated inside the Try, so a refused
            ' expression comes back as an ApplicationException.
            strSQL = strSQL & " ORDER BY " & ValidateSupplierOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    dtReturn = New clsDtSupplier
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Gets a DataTable containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <param name="strfldSupplierCode">Parameter for WHERE clause</param>
    ''' <returns>A DataTable containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal strfldSupplierCode As String) As clsDtSupplier

        ' This returns every row whose code equals strfldSupplierCode, as a table. An unmatched
        ' code gives an empty table, not Nothing.
        Dim strSQL As String
        Dim dtReturn As clsDtSupplier
        Try
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]" & " WHERE " & _
                "[fldSupplierCode] = @fldSupplierCode"

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                ' As in GetDataRow, a Nothing code leaves the parameter unsupplied and the query
                ' fails with a wrapped error.
                cmdToExecute.Parameters.AddWithValue("@fldSupplierCode", _
                    strfldSupplierCode)

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    dtReturn = New clsDtSupplier
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Gets a DataTable containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <param name="strfldSupplierCode">Parameter for WHERE clause</param>
    ''' <returns>A DataTable containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal strfldSupplierCode As String) As clsDtSupplier

        ' This returns the rows for one code, sorted. In the built text, ORDER BY follows the
        ' WHERE clause.
        Dim strSQL As String
        Dim dtReturn As clsDtSupplier
        Try
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]" & " WHERE " & _
                "[fldSupplierCode] = @fldSupplierCode" _
                & " ORDER BY " & ValidateSupplierOrderBy(strOrderBy) 'Sort

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldSupplierCode", _
                    strfldSupplierCode)

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    dtReturn = New clsDtSupplier
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Gets a DataSet containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <returns>A DataSet containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) _
            As clsDsSupplier

        ' This fills the data set with every row, unfiltered and unsorted.
        Dim strSQL As String
        Dim dsReturn As clsDsSupplier
        Try
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    dsReturn = New clsDsSupplier
                    ' Rows go into the data set table with this name, which the adapter creates if
                    ' the data set has none.
                    daAdapter.Fill(dsReturn, "Supplier")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataSet: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        ' The caller owns the returned data set and is responsible for disposing it.
        Return dsReturn
    End Function

    ''' <summary>
    ''' Gets a DataSet containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <returns>A DataSet containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) _
            As clsDsSupplier

        ' This is GetDataSet with strOrderBy appended after ORDER BY. It is validated inside the
        ' Try, so a refused expression surfaces as an ApplicationException.
        Dim strSQL As String
        Dim dsReturn As clsDsSupplier
        Try
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]" & " ORDER BY " & ValidateSupplierOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    dsReturn = New clsDsSupplier
                    ' The same "Supplier" target table as GetDataSet, so callers can read either
                    ' result the same way.
                    daAdapter.Fill(dsReturn, "Supplier")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataSet: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Gets a DataSet containing all the records in the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection instance</param>
    ''' <param name="aspParams">A variable number of SqlParameter objects that specify
    ''' the data to be fetched</param>
    ''' <returns>A DataSet containing all the records in the table</returns>
    ''' <remarks>This method creates a new SqlCommand & SqlDataAdapter instance for 
    ''' each call</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsSupplier

        ' This uses the same equality filter as the ParamArray GetDataTable, but the result is
        ' placed in the data set's "Supplier" table. With no parameters every row is loaded.
        Dim strSQL As String
        Dim dsReturn As clsDsSupplier
        Try
            Dim pList As New List(Of String)

            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
                "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
                "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
                "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
                "FROM [Supplier]"
            For Each p As SqlParameter In aspParams
                If p.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' Each parameter name without its '@' is taken as the column, e.g.
                ' "@fldSupplierCity" gives "[fldSupplierCity] = @fldSupplierCity".
                pList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & p.ParameterName)
            Next
            If pList.Count > 0 Then
                strSQL &= " WHERE " & Join(pList.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                ' These parameter objects become part of this command's collection and cannot be
                ' reused in another call.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = _
                        New SqlDataAdapter(cmdToExecute)

                    dsReturn = New clsDsSupplier
                    daAdapter.Fill(dsReturn, "Supplier")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Response.Redirect uses exception handling to do its work.
            'Catching a ThreadAbortException interferes with this 
            'processing.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataSet: " & _
                "Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

#End Region
End Class
