' Reads, deletes and filters rows of the SQL Server Log table, builds typed parameters for its
' columns, and defines the typed DataTable that holds those rows. The SQL and DataTable.Select
' methods rely on one naming rule: each SqlParameter name is "@" plus a column name. The builders
' strip the "@" to get the column, so parameters made by the Param functions below plug straight
' into FillLikeSort, the Delete overloads and the Lookup functions. SQL errors are wrapped in
' ApplicationException with the method name and the inner exception, and thread aborts pass
' through unwrapped.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Data.SqlTypes

Partial Friend NotInheritable Class clsDbLog

    ''' <summary>
    ''' Loads Log rows matching every parameter into the "Log" table of dsDataSet, inside the
    ''' caller's connection and transaction. With no parameters there is no WHERE clause and every
    ''' row is loaded.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            ' Each parameter adds one condition, ANDed together. For example, ParamfldLogTypeID(3)
            ' with LikeParamfldLogDescription("pump") gives "WHERE [fldLogTypeID] = @fldLogTypeID
            ' AND [fldLogDescription] LIKE @fldLogDescription".
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values use LIKE. A plain ParamfldLogDescription value is also
                ' matched with LIKE, but without the % wrapping, so it matches the exact text
                ' unless it holds wildcard characters. A DBNull value is not a String, so it is
                ' compared with =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended to the SQL exactly as written, so it must be a valid ORDER BY
            ' list such as "[fldLogDateTime] DESC".
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)
            ' The command uses the caller's transaction. SqlClient rejects a command on a
            ' connection with an open transaction unless the command is enlisted in that
            ' transaction.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's collection at a time, so each
                ' call needs freshly built parameters.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch exAbort As Threading.ThreadAbortException
            ' Rethrown unchanged so the general handler below does not wrap a thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the single Log row whose fldLogID matches, if there is one, into the "Log" table of
    ''' dsDataSet. The caller's connection must already be open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long)
        Try
            Dim strSql As String = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens and closes its own connection from modGlobals.Connection.PcsConnectionString, so the
    ''' delete commits by itself and cannot join a caller's transaction. Deleting an ID that does
    ''' not exist affects no rows and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldLogID As Long)
        Try
            Dim strSql As String = "DELETE FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row whose columns equal all the given parameter values. Called with no
    ''' parameters it builds "DELETE FROM [Log]" with no WHERE and empties the table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [Log]"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' The name check runs after the connection is open. A bad name throws inside the
                ' Using block, which still disposes the connection before the error is wrapped.
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                ' Unlike FillLikeSort, every condition here uses =, so string values must match
                ' exactly.
                If lstWhere.Count > 0 Then
                    strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
                End If
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open, and must not have an active
    ''' transaction, because the command is not enlisted in one.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldLogID As Long)
        Try
            Dim strSql As String = "DELETE FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same condition building as the self-connecting overload above, with the same delete-all
    ''' result for an empty parameter list, but it runs on the caller's open connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [Log]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Use this overload when the delete has to commit or roll back together with the caller's
    ''' other work.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long)
        Try
            Dim strSql As String = "DELETE FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional version of the parameter-driven delete. An empty parameter list still deletes
    ''' every row, inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [Log]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Searches a table already in memory with DataTable.Select instead of querying the database,
    ''' and returns the first matching row or Nothing.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtLog, ByVal ParamArray aspParams() As SqlParameter) As clsDrLog
        Dim lstFilter As New List(Of String)
        Try
            Dim spParam As SqlParameter
            Dim adrRows() As clsDrLog
            ' The column name is the parameter name minus its first character, written without
            ' brackets, and is used directly in a Select filter expression.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String must be tested before IsNumeric, because IsNumeric accepts numeric text,
                ' which would then be left unquoted. For example, ParamfldOperatorCode(7) with
                ' ParamfldLogDescription("pump's valve") gives "fldOperatorCode = 7 AND
                ' fldLogDescription = 'pump''s valve'".
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates use the #...# literal form in invariant culture with seven fractional
                    ' digits, so the filter reads the same under any regional setting.
                    lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other type, including DBNull from ParamfldLogDescription(Nothing),
                    ' cannot be matched here and is reported with its type name.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter is an empty string, and Select returns every row. The
            ' lookup then returns the table's first row, or Nothing if the table is empty.
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray)), clsDrLog())
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            End If
            Return adrRows(0)
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.LookupDataRowFromTable: Error filtering data in table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filter rules as LookupDataRowFromTable, but it copies every matching row into a new,
    ''' separate clsDtLog. The source table is left unchanged.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtLog, ByVal ParamArray aspParams() As SqlParameter) As clsDtLog
        Dim lstFilter As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrRows() As clsDrLog
        Dim drRow As clsDrLog
        Dim dtResult As clsDtLog
        Try
            ' Created before the loop so that an empty result is returned as an empty table, not
            ' as Nothing.
            dtResult = New clsDtLog
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray)), clsDrLog())
            If adrRows IsNot Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies each row's values and row state into dtResult, so editing
                    ' the result does not change dtTable.
                    dtResult.ImportRow(drRow)
                Next
            End If
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.LookupDataTableFromTable: Error filtering data in table ""Log"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' The Param functions return a new parameter on each call, named "@" plus the column name as
    ''' the builders above require, with the column's SQL type set explicitly.
    ''' </summary>
    Friend Shared Function ParamfldLogID(ByVal lngfldLogID As Long) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldLogID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldLogID}
    End Function

    Friend Shared Function ParamfldLogDateTime(ByVal dtfldLogDateTime As Date) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldLogDateTime", .SqlDbType = SqlDbType.DateTime, .Value = dtfldLogDateTime}
    End Function

    Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldOperatorCode", .SqlDbType = SqlDbType.SmallInt, .Value = shtfldOperatorCode}
    End Function

    Friend Shared Function ParamfldLogDescription(ByVal strfldLogDescription As String) As SqlParameter
        Dim spParam As New SqlParameter
        spParam.ParameterName = "@fldLogDescription"
        spParam.SqlDbType = SqlDbType.NVarChar
        ' Nothing becomes DBNull so the parameter sends SQL NULL. The Lookup functions reject that
        ' value, and FillLikeSort compares it with = instead of LIKE.
        If strfldLogDescription Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldLogDescription
        End If
        Return spParam
    End Function

    Friend Shared Function LikeParamfldLogDescription(ByVal strfldLogDescription As String) As SqlParameter
        ' Wraps the text in % for a contains match and escapes [, % and _ as [[], [%] and [_], so "50%" becomes
        ' "%50[%]%". This only acts as a pattern in FillLikeSort. The text must not be Nothing.
        Return New SqlParameter With {.ParameterName = "@fldLogDescription", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strfldLogDescription) & "%"}
    End Function

    Friend Shared Function ParamfldLogTypeID(ByVal lngfldLogTypeID As Long) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldLogTypeID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldLogTypeID}
    End Function

    Partial Friend Class clsDtLog
        Inherits TypedTableBase(Of clsDrLog)

        ''' <summary>
        ''' Builds an empty, stand-alone table named "Log". BeginInit and EndInit bracket the
        ''' InitClass call.
        ''' </summary>
        Sub New()
            MyBase.New()
            Me.TableName = "Log"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies case sensitivity, locale and namespace only where they differ from the source
        ''' table's DataSet. The source table must belong to a DataSet, because those DataSet values
        ''' are read. Columns are not copied here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the table from serialized data. InitVars then points the
        ''' column fields at the restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldLogIDColumn() As DataColumn
            Get
                Return Me.m_dcfldLogID
            End Get
        End Property

        Public ReadOnly Property fldLogDateTimeColumn() As DataColumn
            Get
                Return Me.m_dcfldLogDateTime
            End Get
        End Property

        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldOperatorCode
            End Get
        End Property

        Public ReadOnly Property fldLogDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldLogDescription
            End Get
        End Property

        Public ReadOnly Property fldLogTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldLogTypeID
            End Get
        End Property

        ''' <summary>
        ''' Row count of this table, which is the same as Rows.Count.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at a zero-based index. An index outside 0 to Count - 1 raises the
        ''' collection's out-of-range error.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrLog
            Get
                Return CType(Me.Rows(index), clsDrLog)
            End Get
        End Property

        Public Overloads Sub AddLogRow(ByVal row As clsDrLog)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and appends a row in one step, then returns it.
        ''' </summary>
        Public Overloads Function AddLogRow(ByVal fldLogID As Long, ByVal fldLogDateTime As Date, ByVal fldOperatorCode As Short, ByVal fldLogDescription As String, ByVal fldLogTypeID As Long) As clsDrLog
            Dim rowclsDrLog As clsDrLog = CType(Me.NewRow, clsDrLog)
            ' The values are assigned by position, so this order must match the table's column
            ' order: fldLogID, fldLogDateTime, fldOperatorCode, fldLogDescription, fldLogTypeID.
            Dim columnValuesArray() As Object = New Object() {fldLogID, fldLogDateTime, fldOperatorCode, fldLogDescription, fldLogTypeID}
            rowclsDrLog.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrLog)
            Return rowclsDrLog
        End Function

        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance and copies the schema, but not the
        ''' rows.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtLog = CType(MyBase.Clone, clsDtLog)
            ' Rebinds the clone's column fields to the clone's own columns, so its column
            ' properties do not refer to another table's columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' DataTable uses this when it needs a new instance of the same type, for example while
        ''' cloning, so copies stay clsDtLog instead of plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtLog
        End Function

        ''' <summary>
        ''' Looks up each column by its field-name constant. A column missing from Columns leaves
        ''' its field as Nothing, and the matching Column property then returns Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldLogID = Me.Columns(FieldNamefldLogID)
            Me.m_dcfldLogDateTime = Me.Columns(FieldNamefldLogDateTime)
            Me.m_dcfldOperatorCode = Me.Columns(FieldNamefldOperatorCode)
            Me.m_dcfldLogDescription = Me.Columns(FieldNamefldLogDescription)
            Me.m_dcfldLogTypeID = Me.Columns(FieldNamefldLogTypeID)
        End Sub

    End Class

End Class
