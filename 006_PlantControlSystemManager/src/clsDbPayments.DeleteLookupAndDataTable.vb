' Deletes rows from the Payments table in SQL Server, filters an in-memory clsDtPayments, builds
' typed SqlParameter objects for each column, and reads ID-to-description dictionaries. The Param
' and LikeParam functions produce parameters whose names, minus the leading '@', double as column
' names, which is how Delete and the lookup functions turn them into WHERE clauses or DataTable
' filter expressions. Each data method comes in a form that opens and closes its own connection,
' and in forms that run on a caller's connection, optionally inside the caller's transaction.
' Failures inside Delete and the lookups are rethrown as ApplicationException naming the method,
' with the original as inner exception, while ThreadAbortException passes through unwrapped. The
' nested clsDtPayments is the typed table that the lookups filter and return.
Partial Friend NotInheritable Class clsDbPayments

#Region "Common Data Methods"

#Region "Delete"

    ''' <summary>
    ''' Deletes the row whose fldPaymentID matches, on a connection it opens and disposes itself;
    ''' when no row matches there is no error, because the affected-row count from ExecuteNonQuery
    ''' is discarded.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldPaymentID As Long)

        'Build SQL Text
        Dim strSqlText As String = _
            "DELETE FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID"

        Try

            'Open Connection
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Build Command
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlText, scConnection)
                    ' Thirty-second limit on the DELETE; a timeout surfaces as a SqlException and
                    ' is wrapped by the handler below like any other failure.
                    cmdCommand.CommandTimeout = 30

                    'Build Parameters
                    cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                    'Execute Query
                    cmdCommand.ExecuteNonQuery()
                End Using

                'Close Connection
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is so that a thread abort is not reported as a data error by the
            ' wrapping catch below.
            Throw

        Catch ex As System.Exception
            ' Any failure, including a failed Open or a constraint violation, becomes an
            ' ApplicationException whose message names the method and table, with the original
            ' kept as InnerException.
            Throw New System.ApplicationException("clsDbPayments.Delete: " & _
                "Error deleting data from table ""Payments"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes every row whose columns equal all the supplied parameters, combined with AND; with
    ''' no parameters no WHERE clause is added and every row in Payments is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim lstrCriteria As New List(Of String)

        'Build SQL Text
        Dim strSqlText As String = _
            "DELETE FROM [Payments]"

        Try

            'Open Connection
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'process each parameter as part of the selection criteria
                For Each spParam As SqlClient.SqlParameter In aspParams
                    ' Each name must begin with '@' because the same name serves as the SQL
                    ' placeholder and, once stripped, as the column name; this
                    ' ApplicationException is caught by the outer handler and wrapped again, so
                    ' callers see it as the InnerException.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If

                    'Add This Parameter as Part of Criteria
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                Next

                'apply selection criteria to sql
                If lstrCriteria.Count > 0 Then
                    ' Example: ParamfldPaymentID(7) and ParamfldPaymentActive(True) give "DELETE
                    ' FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID AND [fldPaymentActive]
                    ' = @fldPaymentActive"; Trim strips '@' from both ends of the name.
                    strSqlText &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
                End If

                'Build Command
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlText, scConnection)
                    cmdCommand.CommandTimeout = 30

                    'Add Parameters
                    cmdCommand.Parameters.AddRange(aspParams)

                    'Execute Command
                    cmdCommand.ExecuteNonQuery()
                End Using

                'Close Connection
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPayments.Delete: " & _
                "Error deleting data from table ""Payments"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Same single-row delete, but on the caller's connection, which must already be open and is
    ''' left open for the caller to manage; the command carries no transaction, so it cannot run
    ''' while that connection has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal lngfldPaymentID As Long)

        'Build SQL Text
        Dim strSqlText As String = _
            "DELETE FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID"

        Try

            'Build Command
            Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlText, scConnection)
                cmdCommand.CommandTimeout = 30

                'Build Parameters
                cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                'Execute Query
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPayments.Delete: " & _
                "Error deleting data from table ""Payments"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Criteria delete on the caller's open connection; the WHERE clause and the no-parameter case
    ''' match the self-opening overload, and the connection is neither opened nor closed here.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)


        'process each parameter as part of the selection criteria
        Dim lstrCriteria As New List(Of String)

        'Build SQL Text
        Dim strSqlText As String = _
            "DELETE FROM [Payments]"

        Try

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Add This Parameter as Part of Criteria
                lstrCriteria.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next

            'apply selection criteria to sql
            If lstrCriteria.Count > 0 Then
                strSqlText &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            'Build Command
            Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlText, scConnection)
                cmdCommand.CommandTimeout = 30

                'Add Parameters
                cmdCommand.Parameters.AddRange(aspParams)

                'Execute Command
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPayments.Delete: " & _
                "Error deleting data from table ""Payments"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Single-row delete enlisted in the caller's transaction; scConnection must be the open
    ''' connection that owns stTransaction, and commit or rollback is left to the caller, so the row
    ''' is only gone for good once the caller commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal lngfldPaymentID As Long)

        'Build SQL Text
        Dim strSqlText As String = _
            "DELETE FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID"

        Try

            'Build Command
            Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                'Build Parameters
                cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                'Execute Query
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPayments.Delete: " & _
                "Error deleting data from table ""Payments"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Criteria delete inside the caller's transaction, building the same WHERE clause as the other
    ''' criteria overloads; passing no parameters empties the table within that transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        'process each parameter as part of the selection criteria
        Dim lstrCriteria As New List(Of String)

        'Build SQL Text
        Dim strSqlText As String = _
            "DELETE FROM [Payments]"

        Try

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Add This Parameter as Part of Criteria
                lstrCriteria.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next

            'apply selection criteria to sql
            If lstrCriteria.Count > 0 Then
                strSqlText &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            'Build Command
            Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                'Add Parameters
                cmdCommand.Parameters.AddRange(aspParams)

                'Execute Command
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPayments.Delete: " & _
                "Error deleting data from table ""Payments"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Find"


    ''' <summary>
    ''' Filters an already loaded clsDtPayments in memory, with no database call, and returns the
    ''' first row Select yields or Nothing. Parameters become a DataTable Select expression rather
    ''' than SQL, so only their names and values matter and SqlDbType is ignored; with no parameters
    ''' the filter is empty and every row qualifies.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPayments, _
                                                     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPayments

        'process each parameter as part of the selection criteria
        Dim lstrCriteria As New List(Of String)

        Try

            'Process each parameter to build the find/filter expression
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Substring(1) below drops exactly the first character, so this check ensures that
                ' what remains is the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'evaluate type and format accordingly
                If TypeOf spParam.Value Is String Then
                    ' Strings are quoted with embedded quotes doubled, so O'Neil becomes
                    ' fldPaymentDescription = 'O''Neil'.
                    lstrCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Concatenating a Boolean yields True or False, which the filter syntax
                    ' accepts as literals, e.g. fldPaymentActive = True.
                    lstrCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean))
                ElseIf TypeOf spParam.Value Is System.DateTime Then
                    ' Dates use the # delimiters the filter syntax requires, written month-first
                    ' with invariant formatting and seven fractional digits so the result does not
                    ' depend on the current culture.
                    lstrCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Checked after the String branch, so a numeric-looking string is still
                    ' quoted; invariant formatting keeps 12.5 from becoming 12,5, and
                    ' ParamfldPaymentID(42) gives fldPaymentID = 42.
                    lstrCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    ' Guids are compared as quoted text in their default hyphenated form.
                    lstrCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type is rejected, including DBNull.Value, so a parameter
                    ' from ParamfldPaymentProcess(Nothing) cannot be used for lookups.
                    Throw New System.ApplicationException("Cannot select by data type '" & _
                        spParam.Value.GetType.ToString & "' on field [" & _
                        spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            'Execute Query
            Dim drResults() As clsDrPayments = CType(dtTable.Select(String.Join(" AND ", lstrCriteria.ToArray)), clsDrPayments())

            'Evaluate Results
            If drResults Is Nothing OrElse drResults.Length = 0 Then
                'No matching record found, return nothing
                Return Nothing
            End If

            'Return Matching Record
            Return drResults(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            ' Filter errors raised by Select, such as an unknown column name, are wrapped here
            ' with the LookupDataRowFromTable prefix.
            Throw New System.ApplicationException("clsDbPayments.LookupDataRowFromTable: " & _
                "Error filtering data in table ""Payments"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Same filter as LookupDataRowFromTable, but every matching row is copied into a new
    ''' clsDtPayments and dtTable is left unchanged; no match yields an empty table rather than
    ''' Nothing, and no parameters copies all rows.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPayments, _
                                                       ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPayments

        Dim lstrCriteria As New List(Of String)

        Try
            'Create DataTable
            Dim dtResults As New clsDtPayments

            'Process each parameter to build the find/filter expression
            For Each spParam As SqlClient.SqlParameter In aspParams
                'validate parameters
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The type formatting below must stay in step with LookupDataRowFromTable so
                    ' that both lookups accept the same parameters.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'evaluate type and format accordingly
                If TypeOf spParam.Value Is String Then
                    lstrCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstrCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean))
                ElseIf TypeOf spParam.Value Is System.DateTime Then
                    lstrCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstrCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    lstrCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New System.ApplicationException("Cannot select by data type '" & _
                        spParam.Value.GetType.ToString & "' on field [" & _
                        spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            'Perform Find
            Dim drResults() As clsDrPayments = CType(dtTable.Select(String.Join(" AND ", lstrCriteria.ToArray)), clsDrPayments())
            If Not drResults Is Nothing Then
                'Copy Found Data Rows into Result Set
                For Each drRow As clsDrPayments In drResults
                    ' ImportRow copies each row's current and original values along with its
                    ' RowState, so added or modified rows keep that state in the result.
                    dtResults.ImportRow(drRow)
                Next
            End If

            'Return Results
            Return dtResults

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPayments.LookupDataTableFromTable: " & _
                "Error filtering data in table ""Payments"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Field Parameter Creation"

    Friend Shared Function ParamfldPaymentID(ByVal lngfldPaymentID As Long) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPaymentID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldPaymentID}
    End Function

    Friend Shared Function ParamfldPaymentDescription(ByVal strfldPaymentDescription As String) As SqlClient.SqlParameter
        ' Nothing is passed through as is, not mapped to DBNull as ParamfldPaymentProcess does.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPaymentDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldPaymentDescription}
    End Function

    Friend Shared Function LikeParamfldPaymentDescription(ByVal strfldPaymentDescription As String) As SqlClient.SqlParameter
        ' Wraps the value for a SQL LIKE match and escapes % as [%], so "10%" becomes "%10[%]%".
        ' _ and [ are escaped the same way. A Nothing argument throws on
        ' Replace. The Delete methods compare with "=", so this pattern is matched there as
        ' literal text.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPaymentDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPaymentDescription) & "%"}
    End Function

    Friend Shared Function ParamfldPaymentActive(ByVal blnfldPaymentActive As Boolean) As SqlClient.SqlParameter
        ' Bit carries the Boolean, so True is sent as 1, the value GetPaymentsDictionary filters
        ' on for active rows.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPaymentActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldPaymentActive}
    End Function

    Friend Shared Function ParamfldPaymentProcess(ByVal strfldPaymentProcess As String) As SqlClient.SqlParameter
        ' Built step by step so that a Nothing string can be mapped to DBNull.Value, which SQL
        ' Server receives as NULL.
        Dim paramPaymentProcess As New SqlClient.SqlParameter
        paramPaymentProcess.ParameterName = "@fldPaymentProcess"
        paramPaymentProcess.SqlDbType = SqlDbType.VarChar
        ' Under SQL Server's default ANSI_NULLS setting, a NULL compared with "=" in Delete
        ' matches no row.
        If strfldPaymentProcess Is Nothing Then
            paramPaymentProcess.Value = DBNull.Value

        Else
            paramPaymentProcess.Value = strfldPaymentProcess
        End If

        Return paramPaymentProcess
    End Function

    ''' <summary>
    ''' Wrapped in % like LikeParamfldPaymentDescription; here a Nothing argument gets no DBNull
    ''' mapping, unlike ParamfldPaymentProcess.
    ''' </summary>
    Friend Shared Function LikeParamfldPaymentProcess(ByVal strfldPaymentProcess As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPaymentProcess", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPaymentProcess) & "%"}
    End Function


#End Region


#End Region

#Region "Custom Data Methods"

#Region "Types of Payments"
    ''' <summary>
    ''' Reads the ID and description of each payment into a dictionary keyed by ID, using its own
    ''' connection; inactive rows are included by default, and passing False keeps only rows with
    ''' fldPaymentActive = 1.
    ''' </summary>
    Friend Shared Function GetPaymentsDictionary(Optional ByVal blnIncludeInactive As Boolean = True) As Dictionary(Of Long, String)

        Dim lstrSQL As String
        Dim ldicPayments As New Dictionary(Of Long, String)
        If blnIncludeInactive Then
            lstrSQL = "SELECT [" & FieldNamefldPaymentID & "], [" & FieldNamefldPaymentDescription & "] FROM [PAYMENTS]"
        Else
            lstrSQL = "SELECT [" & FieldNamefldPaymentID & "], [" & FieldNamefldPaymentDescription & "] FROM [PAYMENTS] WHERE [fldPaymentActive] = 1"
        End If
        ' The table is filled, then copied into the dictionary and disposed in Finally whether or
        ' not the read succeeds; exceptions here are not wrapped as they are in Delete.
        Dim ldt As DataTable = New DataTable("PAYMENTS")
        Try
            Using lcnConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                lcnConnection.Open()
                Using lcmCommand = New SqlClient.SqlCommand(lstrSQL, lcnConnection)
                    Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmCommand)
                        ldaAdapter.Fill(ldt)
                    End Using
                End Using
                lcnConnection.Close()
            End Using
            For Each drPayments As DataRow In ldt.Rows
                ' Add throws on a repeated ID and CStr throws on a NULL description, so either one
                ' aborts the whole read.
                ldicPayments.Add(CLng(drPayments.Item(FieldNamefldPaymentID)), CStr(drPayments.Item(FieldNamefldPaymentDescription)))
            Next
        Finally
            If ldt IsNot Nothing Then
                ldt.Dispose()
            End If

        End Try

        Return ldicPayments
    End Function

    ''' <summary>
    ''' Same read on the caller's open connection and transaction, so it sees changes that
    ''' transaction has made but not yet committed; the connection is left open.
    ''' </summary>
    Friend Shared Function GetPaymentsDictionary(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                                   Optional ByVal blnIncludeInactive As Boolean = True) As Dictionary(Of Long, String)
        'This is a variation on the original version in that it will use an existing connection and tranaction passed in.

        Dim lstrSQL As String
        Dim ldicPayments As New Dictionary(Of Long, String)
        If blnIncludeInactive Then
            lstrSQL = "SELECT [" & FieldNamefldPaymentID & "], [" & FieldNamefldPaymentDescription & "] FROM [PAYMENTS]"
        Else
            lstrSQL = "SELECT [" & FieldNamefldPaymentID & "], [" & FieldNamefldPaymentDescription & "] FROM [PAYMENTS] WHERE [fldPaymentActive] = 1"
        End If
        Dim ldt As DataTable = New DataTable("PAYMENTS")
        Try

            ' The transaction must be given when the connection has a pending one; Nothing works
            ' when it has none.
            Using lcmCommand = New SqlClient.SqlCommand(lstrSQL, scConnection, stTransaction)
                Using ldaAdapter As New SqlClient.SqlDataAdapter(lcmCommand)
                    ldaAdapter.Fill(ldt)
                End Using
            End Using

            For Each drPayments As DataRow In ldt.Rows
                ldicPayments.Add(CLng(drPayments.Item(FieldNamefldPaymentID)), CStr(drPayments.Item(FieldNamefldPaymentDescription)))
            Next
        Finally
            If ldt IsNot Nothing Then
                ldt.Dispose()
            End If

        End Try

        Return ldicPayments

    End Function

#End Region


#End Region

    Partial Friend Class clsDtPayments
        Inherits System.Data.TypedTableBase(Of clsDrPayments)

#Region "Column Definitions"

        ''' <summary>
        ''' These back the read-only Column properties below, which return them without any lookup
        ''' by name.
        ''' </summary>
        Private m_dcfldPaymentID As System.Data.DataColumn
        Private m_dcfldPaymentDescription As System.Data.DataColumn
        Private m_dcfldPaymentActive As System.Data.DataColumn
        Private m_dcfldPaymentProcess As System.Data.DataColumn
#End Region


        ''' <summary>
        ''' Names the table Payments and runs InitClass between BeginInit and EndInit, so the
        ''' DataTable defers initialization work such as constraint checks until EndInit.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'Specify Table Name
            Me.TableName = "Payments"

            'Initialize
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from another DataTable, without its columns or rows;
        ''' table.DataSet must not be Nothing because each check reads it, and case sensitivity,
        ''' locale and namespace are copied only when they differ from that DataSet's.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New()

            'Set Table Name
            Me.TableName = table.TableName

            'Check Case Sensitivity
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If

            'Check Locale
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                ' Locales are compared by their ToString names, not as objects.
                Me.Locale = table.Locale
            End If

            'Check Namespace
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If

            'Copy Prefix
            Me.Prefix = table.Prefix

            'Copy Min Capacity
            Me.MinimumCapacity = table.MinimumCapacity

        End Sub

        ''' <summary>
        ''' Deserialization path: the base constructor restores the table, then InitVars runs, the
        ''' same step Clone takes on its copy.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#Region "Properties"
        Public ReadOnly Property fldPaymentIDColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldPaymentID
            End Get
        End Property
        Public ReadOnly Property fldPaymentDescriptionColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldPaymentDescription
            End Get
        End Property
        Public ReadOnly Property fldPaymentActiveColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldPaymentActive
            End Get
        End Property
        Public ReadOnly Property fldPaymentProcessColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldPaymentProcess
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Count reads Rows.Count directly, so it includes rows marked Deleted until changes are
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows directly, so an index outside 0 to Count - 1 throws, and a row marked
        ''' Deleted is still returned.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPayments
            Get
                Return CType(Me.Rows(index), clsDrPayments)
            End Get
        End Property

#Region "Row Changing"
        Public Event PaymentsRowChanging As PaymentsRowChangeEventHandler
        Public Event PaymentsRowChanged As PaymentsRowChangeEventHandler
        Public Event PaymentsRowDeleting As PaymentsRowChangeEventHandler
        Public Event PaymentsRowDeleted As PaymentsRowChangeEventHandler
#End Region

        ''' <summary>
        ''' Rows.Add rejects a row that already belongs to another table, so the row should come
        ''' from this table's NewRow.
        ''' </summary>
        Public Overloads Sub AddPaymentsRow(ByVal row As clsDrPayments)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values go in by position through ItemArray, so this array order (ID, description, active
        ''' flag, process) must match the table's column order.
        ''' </summary>
        Public Overloads Function AddPaymentsRow(ByVal fldPaymentID As Long, ByVal fldPaymentDescription As String, ByVal fldPaymentActive As Boolean, ByVal fldPaymentProcess As String) As clsDrPayments
            Dim rowPaymentsRow As clsDrPayments = CType(Me.NewRow, clsDrPayments)
            Dim columnValuesArray() As Object = New Object() {fldPaymentID, fldPaymentDescription, fldPaymentActive, fldPaymentProcess}
            rowPaymentsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPaymentsRow)
            Return rowPaymentsRow
        End Function

        Public Overrides Function Clone() As System.Data.DataTable
            ' The cast holds because CreateInstance returns a clsDtPayments; InitVars then runs on
            ' the copy.
            Dim cln As clsDtPayments = CType(MyBase.Clone, clsDtPayments)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base DataTable calls this when it needs a new instance, as in Clone, so copies stay
        ''' clsDtPayments.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New clsDtPayments
        End Function
    End Class
End Class
