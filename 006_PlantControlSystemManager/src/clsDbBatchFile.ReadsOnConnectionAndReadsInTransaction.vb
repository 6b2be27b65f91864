Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatchFile

#Region " GetDataSet Method "

    ''' <summary>
    ''' Reads the rows whose columns equal the given parameters, sorted by strOrderBy. Filter values
    ''' travel only as parameters. The sort text is only screened for characters, then placed into
    ''' the SQL as written.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchFile
        Dim dsData As clsDsBatchFile

        ' The ThreadAbortException clause must stay ahead of the general Catch. VB tries Catch
        ' clauses in order, so moving it down would wrap the abort in an ApplicationException.
        Try
            ' Declare a list of database fields
            Dim astrWhere As New List(Of String)

            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            ' Each parameter adds one condition and all conditions are joined with AND, so every
            ' filter must hold. An empty ParamArray leaves out WHERE and returns the whole table.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The parameter name doubles as the column name, so "@fldBatchID" becomes
                ' "[fldBatchID] = @fldBatchID". The name must therefore match a column of
                ' BatchFile. A name without the leading '@' is refused here, and this exception is
                ' caught by the general Catch below and rethrown wrapped again.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the database fields to the list for later processing into a string
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                ' Example: with @fldBatchID = 5 and @fldBatchFileActive = True, this gives " WHERE
                ' [fldBatchID] = @fldBatchID AND [fldBatchFileActive] = @fldBatchFileActive".
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If
            ' add the sort to the sql statement
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' This command carries no transaction, so these methods cannot run while scConnection
            ' has a pending local SqlTransaction. SqlClient demands that transaction on every
            ' command in that state, so use the overloads that take stTransaction instead.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' A query running longer than 30 seconds fails with a SqlException, which the
                ' general Catch wraps.
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command.
                ' SqlClient refuses a parameter that already belongs to another command's
                ' collection, so each call needs parameter objects not used in an earlier command.
                scCommand.Parameters.AddRange(aspParams)
                ' Fill opens scConnection if it is closed and closes it again afterwards; an
                ' already open connection is left open. Rows go into the data set's table named
                ' "BatchFile".
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a dataset with all the column and row information, 
                    ' but it contains no data.
                    dsData = New clsDsBatchFile

                    ' This retrieves the data and populates the dataset
                    daAdapter.Fill(dsData, "BatchFile")

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            ' Every other failure reaches the caller as an ApplicationException with the original
            ' as InnerException. That covers SQL errors, timeouts, a bad column name, and the '@'
            ' and sort checks. Callers must look at InnerException to tell these apart.
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        ' dsData is assigned only on the success path. Every failure throws, so this never returns
        ' Nothing.
        Return dsData

    End Function

    ''' <summary>
    ''' Filters like GetDataSetSort but does not sort. String values match with LIKE, other values
    ''' with "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchFile
        Dim dsData As clsDsBatchFile

        Try
            ' Declare a list of database fields
            Dim astrWhere As New List(Of String)

            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the database fields to the list for later processing into a string
                ' If this is a sring field, then use 'like', not '='
                If TypeOf spParam.Value Is String Then
                    ' For string values, LIKE makes '%' and '_' in the value act as wildcards.
                    ' "Mix%" matches every name starting with "Mix", and a value without wildcards
                    ' matches exactly. To match a literal '%' or '_', the caller must bracket it,
                    ' as in "[%]".
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    ' Values that are not strings, including Nothing and DBNull, land here. A
                    ' DBNull value gives "= NULL", which matches no row under SQL Server's default
                    ' ANSI_NULLS setting.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a dataset with all the column and row information, 
                    ' but it contains no data.
                    dsData = New clsDsBatchFile

                    ' This retrieves the data and populates the dataset
                    daAdapter.Fill(dsData, "BatchFile")

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return dsData

    End Function

    ''' <summary>
    ''' Filters with LIKE for string values and "=" otherwise, then sorts by strOrderBy. Both the
    ''' '@' check and the sort check apply.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchFile
        Dim dsData As clsDsBatchFile

        Try
            ' Declare a list of database fields
            Dim astrWhere As New List(Of String)

            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the database fields to the list for later processing into a string
                ' If this is a sring field, then use 'like', not '='
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If
            ' add the sort to the sql statement
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a dataset with all the column and row information, 
                    ' but it contains no data.
                    dsData = New clsDsBatchFile

                    ' This retrieves the data and populates the dataset
                    daAdapter.Fill(dsData, "BatchFile")

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return dsData

    End Function

    ''' <summary>
    ''' Returns a data set whose BatchFile table holds the row with this ID, or holds no rows when
    ''' none matches. It runs the same query as GetRecord by ID.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, _
            lngfldBatchFileID As Long) As clsDsBatchFile
        Dim dsData As clsDsBatchFile

        Try
            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]" & _
                    " WHERE [fldBatchFileID] = @fldBatchFileID"


            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' AddWithValue infers the parameter type from the Long, so the ID is sent as
                ' bigint.
                scCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a dataset with all the column and row information, 
                    ' but it contains no data.
                    dsData = New clsDsBatchFile

                    ' This retrieves the data and populates the dataset
                    daAdapter.Fill(dsData, "BatchFile")

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return dsData

    End Function

    ''' <summary>
    ''' The sort applies only to the rows that carry this one ID. An empty strOrderBy leaves them
    ''' unsorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, _
            lngfldBatchFileID As Long) As clsDsBatchFile
        Dim dsData As clsDsBatchFile

        Try
            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]" & _
                    " WHERE [fldBatchFileID] = @fldBatchFileID"

            ' add the order by clause
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a dataset with all the column and row information, 
                    ' but it contains no data.
                    dsData = New clsDsBatchFile

                    ' This retrieves the data and populates the dataset
                    daAdapter.Fill(dsData, "BatchFile")

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return dsData

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet by ID. Only the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, _
            lngfldBatchFileID As Long) As clsDsBatchFile
        Dim dsData As clsDsBatchFile

        Try
            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]" & _
                    " WHERE [fldBatchFileID] = @fldBatchFileID"


            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a dataset with all the column and row information, 
                    ' but it contains no data.
                    dsData = New clsDsBatchFile

                    ' This retrieves the data and populates the dataset
                    daAdapter.Fill(dsData, "BatchFile")

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetRecord: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return dsData

    End Function

    ''' <summary>
    ''' Matches exactly on every parameter given. An empty ParamArray returns all rows rather than
    ''' one record.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, _
            ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchFile
        Dim dsData As clsDsBatchFile

        Try
            ' Declare a list of database fields
            Dim astrWhere As New List(Of String)

            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the database fields to the list for later processing into a string
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a dataset with all the column and row information, 
                    ' but it contains no data.
                    dsData = New clsDsBatchFile

                    ' This retrieves the data and populates the dataset
                    daAdapter.Fill(dsData, "BatchFile")

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetRecord: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return dsData

    End Function

    ''' <summary>
    ''' String parameters match with LIKE, so a single call may return many rows despite the method
    ''' name.
    ''' </summary>
    Friend Shared Function GetRecordLike(scConnection As SqlClient.SqlConnection, _
            ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchFile
        Dim dsData As clsDsBatchFile

        Try
            ' Declare a list of database fields
            Dim astrWhere As New List(Of String)

            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the database fields to the list for later processing into a string
                ' If this is a sring field, then use 'like', not '='
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a dataset with all the column and row information, 
                    ' but it contains no data.
                    dsData = New clsDsBatchFile

                    ' This retrieves the data and populates the dataset
                    daAdapter.Fill(dsData, "BatchFile")

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetRecord: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return dsData

    End Function

    ''' <summary>
    ''' Reads the whole table inside stTransaction and keeps only the first row it returns.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, _
            stTransaction As SqlClient.SqlTransaction) As clsDrBatchFile
        Dim drBatchFile As clsDrBatchFile = Nothing

        Try
            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            ' stTransaction may be Nothing when no transaction is open. Otherwise it must be the
            ' transaction started on scConnection.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtBatchFile As New clsDtBatchFile
                        daAdapter.Fill(dtBatchFile)

                        ' Without ORDER BY, SQL Server does not promise which row comes first.
                        ' This therefore returns some row of the table, or Nothing when the table
                        ' is empty.
                        If dtBatchFile.Rows.Count > 0 Then drBatchFile = dtBatchFile.Rows(0)
                    End Using
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return drBatchFile

    End Function

    ''' <summary>
    ''' Matches exactly on every parameter given, within stTransaction, and returns a single row or
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, _
            stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrBatchFile
        Dim drBatchFile As clsDrBatchFile = Nothing

        Try
            ' Declare a list of database fields
            Dim astrWhere As New List(Of String)

            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the database fields to the list for later processing into a string
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtBatchFile As New clsDtBatchFile
                        daAdapter.Fill(dtBatchFile)

                        ' Only the first matching row is returned and further matches are dropped.
                        ' With several matches, which one comes first is not fixed. No match gives
                        ' Nothing.
                        If dtBatchFile.Rows.Count > 0 Then drBatchFile = dtBatchFile.Rows(0)
                    End Using
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return drBatchFile

    End Function

    ''' <summary>
    ''' String parameters match with LIKE and others with "=". The result is one row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection, _
            stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrBatchFile
        Dim drBatchFile As clsDrBatchFile = Nothing

        Try
            ' Declare a list of database fields
            Dim astrWhere As New List(Of String)

            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the database fields to the list for later processing into a string
                ' If this is a sring field, then use 'like', not '='
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtBatchFile As New clsDtBatchFile
                        daAdapter.Fill(dtBatchFile)

                        If dtBatchFile.Rows.Count > 0 Then drBatchFile = dtBatchFile.Rows(0)
                    End Using
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return drBatchFile

    End Function

    ''' <summary>
    ''' Returns Nothing when no row has this ID.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, _
            stTransaction As SqlClient.SqlTransaction, lngfldBatchFileID As Long) As clsDrBatchFile
        Dim drBatchFile As clsDrBatchFile = Nothing

        Try
            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]" & _
                    " WHERE [fldBatchFileID] = @fldBatchFileID"


            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtBatchFile As New clsDtBatchFile
                        daAdapter.Fill(dtBatchFile)

                        If dtBatchFile.Rows.Count > 0 Then drBatchFile = dtBatchFile.Rows(0)
                    End Using
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return drBatchFile

    End Function

    ''' <summary>
    ''' Returns every row, typed and unsorted. An empty table gives an empty clsDtBatchFile, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, _
            stTransaction As SqlClient.SqlTransaction) As clsDtBatchFile
        Dim dtBatchFile As clsDtBatchFile

        Try
            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a datatable with all the column and row information
                    dtBatchFile = New clsDtBatchFile

                    ' This retrieves the data and populates the datatable
                    daAdapter.Fill(dtBatchFile)

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return dtBatchFile

    End Function

    ''' <summary>
    ''' Returns every row ordered by strOrderBy, which must be an expression of the allowed
    ''' characters; an empty one leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, _
            stTransaction As SqlClient.SqlTransaction) As clsDtBatchFile
        Dim dtBatchFile As clsDtBatchFile

        Try
            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            ' add the order by clause
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a datatable with all the column and row information
                    dtBatchFile = New clsDtBatchFile

                    ' This retrieves the data and populates the datatable
                    daAdapter.Fill(dtBatchFile)

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return dtBatchFile

    End Function

    ''' <summary>
    ''' Matches exactly on every parameter given. An empty ParamArray returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, _
            stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBatchFile
        Dim dtBatchFile As clsDtBatchFile

        Try
            ' Declare a list of database fields
            Dim astrWhere As New List(Of String)

            Dim strSql As String = _
                    "SELECT" & _
                    " [fldBatchFileID]" & _
                    ", [fldBatchID]" & _
                    ", [fldBatchFileName]" & _
                    ", [fldBatchFileActive]" & _
                    ", [fldBatchFileDescription]" & _
                    " FROM [BatchFile]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the database fields to the list for later processing into a string
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This creates a datatable with all the column and row information
                    dtBatchFile = New clsDtBatchFile

                    ' This retrieves the data and populates the datatable
                    daAdapter.Fill(dtBatchFile)

                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' This is expected, do not show to user, do not log error. Just re-throw
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & _
                    ex.Message, ex)
        End Try
        Return dtBatchFile

    End Function

#End Region

#Region " Private Functions "

    ''' <summary>Allows only column names, brackets, commas, dots and ASC/DESC words in a sort expression.</summary>
    Private Shared Function CheckOrderByClause(strOrderBy As String) As String
        ' A null or empty sort expression skips the check and leaves the rows unsorted.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso _
                Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The pattern admits only column names, each with an optional ASC or DESC.
            ' "[fldBatchFileName] DESC, fldBatchFileID" passes, but any text with a semicolon,
            ' quote, parenthesis or hyphen is refused. A wrong column name is caught only by the
            ' server. This ArgumentException is raised inside the callers' Try blocks, so callers
            ' receive it wrapped in an ApplicationException.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' The text is returned unchanged and spliced into the statement; it is not quoted or
        ' bracketed.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

End Class
