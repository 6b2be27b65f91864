' Reads and deletes rows of the CustomerOEM table through ADO.NET, filters CustomerOEM rows
' already held in memory, and defines a typed DataTable for those rows. The fill and delete
' methods build SQL text whose WHERE clause comes from the names of the SqlParameter objects
' passed in, so each parameter name must be @ followed by a column name. The Param builder
' functions produce parameters in that form. The lookup functions turn the same parameters into a
' DataTable.Select filter over a clsDtCustomerOEM instead of querying the server. Every method
' wraps failures in an ApplicationException that carries the inner exception, except
' ThreadAbortException, which passes through unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomerOEM

    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            For Each spParam In aspParams
                ' The column name is taken from the parameter name. A name without the leading @
                ' would give a wrong column and a wrong placeholder, so it is refused before any
                ' SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Any String value is treated as a pattern, including one from
                ' ParamfldCustomerOEMDescription, so %, _ and [ inside it act as wildcards here.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes @ from both ends, leaving the bare column name inside brackets.
                    ' The value itself stays in the parameter and never enters the SQL text.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' Nothing skips this check. Any other value, the empty string included, must match
            ' SortListOrBlankPattern, because the sort text goes into the SQL unchanged and cannot
            ' be passed as a parameter.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Only a non-empty sort string adds ORDER BY. Without it, the row order is whatever
            ' the server returns.
            If Not String.IsNullOrEmpty(strOrderBy) Then
                strSql = strSql & " ORDER BY " & strOrderBy
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Every parameter passed in is attached, so each placeholder built above has a
                ' matching value.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Fill adds the rows to the DataSet table named CustomerOEM and creates that
                    ' table if the DataSet has none. A closed connection is opened for the call
                    ' and closed again.
                    sdaAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            ' Rethrowing stops a thread abort from being wrapped by the general handler below, so
            ' it reaches the caller with its own type.
            Throw
        Catch ex As Exception
            ' Other errors keep their message in the new text and become the inner exception.
            Throw New ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the one row whose fldCustomerOEMID equals the given id into dsDataSet's CustomerOEM
    ''' table. No match adds no rows and raises no error. AddWithValue infers BigInt from the Long.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldCustomerOEMID As Long)
        Try
            Dim strSql As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "CustomerOEM")
                End Using
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Fill: Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by id on its own connection, opened from modGlobals.Connection.PcsConnectionString
    ''' and disposed at the end, so it cannot share a caller's transaction. An id with no row
    ''' deletes nothing and is not reported, because the affected count from ExecuteNonQuery is
    ''' discarded.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldCustomerOEMID As Long)
        Try
            Dim strSql As String = "DELETE FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Delete: Error deleting data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [CustomerOEM]"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                If lstWhere.Count > 0 Then
                    strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
                End If
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Delete: Error deleting data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open and is left open. No transaction is
    ''' set here, so ExecuteNonQuery refuses the command if that connection has a pending
    ''' transaction; the overload that takes stTransaction covers that case.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldCustomerOEMID As Long)
        Try
            Dim strSql As String = "DELETE FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Delete: Error deleting data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause the same way as the parameter overload above, on the caller's open
    ''' connection and without a transaction. Again, no parameters means all rows are deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [CustomerOEM]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Delete: Error deleting data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs inside stTransaction, which must belong to scConnection. The delete becomes permanent
    ''' only when the caller commits, and a rollback undoes it.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldCustomerOEMID As Long)
        Try
            Dim strSql As String = "DELETE FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Delete: Error deleting data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the parameter delete. Conditions use =, and an empty parameter list
    ''' deletes every row within the transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [CustomerOEM]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.Delete: Error deleting data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Searches rows already in dtTable rather than the database. Each parameter becomes a
    ''' DataTable.Select condition, the conditions are joined by AND, and the function returns the
    ''' first row Select gives, or Nothing when none match. With no parameters the filter is empty,
    ''' Select returns all rows, and the first one comes back.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtCustomerOEM, ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomerOEM
        Dim lstFilter As New List(Of String)
        Try
            Dim spParam As SqlParameter
            Dim adrRows() As clsDrCustomerOEM
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The type checks run in order, so a numeric string is still quoted as text.
                ' Quotes are doubled for the filter syntax, so A'B becomes
                ' fldCustomerOEMDescription = 'A''B'.
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr gives True or False, which the filter syntax reads as Boolean literals.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Dates go between # in month-first invariant form with seven fraction digits.
                    ' The match is therefore exact to the tick and does not depend on the current
                    ' culture.
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant formatting keeps a dot as the decimal separator. A Long of 42
                    ' gives fldCustomerOEMID = 42.
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' DBNull and other unlisted types are refused here. A Nothing value also ends
                    ' here and fails on GetType. Either error is wrapped below.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' Column names are used without brackets here, taken from the parameter name after its
            ' first character.
            adrRows = DirectCast(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrCustomerOEM())
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            End If
            Return adrRows(0)
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.LookupDataRowFromTable: Error filtering data in table ""CustomerOEM"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same filter as LookupDataRowFromTable but copies every matching row into a new
    ''' clsDtCustomerOEM. An empty result table means no match, and dtTable itself is not changed.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtCustomerOEM, ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomerOEM
        Dim lstFilter As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrRows() As clsDrCustomerOEM
        Dim drRow As clsDrCustomerOEM
        Dim dtResult As clsDtCustomerOEM
        Try
            dtResult = New clsDtCustomerOEM()
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            adrRows = DirectCast(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrCustomerOEM())
            If adrRows IsNot Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies values and row state, so an Added or Modified row keeps
                    ' that state in the result.
                    dtResult.ImportRow(drRow)
                Next
            End If
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.LookupDataTableFromTable: Error filtering data in table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        ' Reached only when no exception escaped, so a failure never hands back a half-built
        ' table.
        Return dtResult
    End Function

    ''' <summary>
    ''' The parameter name equals the column name with @, which the WHERE and filter builders above
    ''' rely on. The explicit BigInt sets the SQL type instead of leaving it to inference.
    ''' </summary>
    Friend Shared Function ParamfldCustomerOEMID(ByVal lngfldCustomerOEMID As Long) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldCustomerOEMID}
    End Function

    Friend Shared Function ParamfldCustomerOEMDescription(ByVal strfldCustomerOEMDescription As String) As SqlParameter
        ' Meant for exact text, but FillLikeSort still compares any String value with LIKE. Delete
        ' and the lookups compare it with =.
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldCustomerOEMDescription}
    End Function

    Friend Shared Function LikeParamfldCustomerOEMDescription(ByVal strfldCustomerOEMDescription As String) As SqlParameter
        ' Wraps the text in % for a contains match. A literal %, _ or [ becomes [%], [_] or [[]
        ' so it matches only itself. For example, "10%" becomes "%10[%]%". The name is the same
        ' as the exact parameter, so FillLikeSort chooses LIKE from the string value alone.
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldCustomerOEMDescription) & "%"}
    End Function

    Friend Shared Function ParamfldCustomerOEMActive(ByVal blnfldCustomerOEMActive As Boolean) As SqlParameter
        ' Bit holds the Boolean as 1 or 0 on the server.
        Return New SqlParameter() With {.ParameterName = "@fldCustomerOEMActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldCustomerOEMActive}
    End Function

    Partial Friend Class clsDtCustomerOEM
        Inherits TypedTableBase(Of clsDrCustomerOEM)

        Private m_dcfldCustomerOEMID As DataColumn
        Private m_dcfldCustomerOEMDescription As DataColumn
        Private m_dcfldCustomerOEMActive As DataColumn


        ''' <summary>
        ''' BeginInit and EndInit bracket InitClass, so the table stays in its initializing state
        ''' until the schema setup finishes.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "CustomerOEM"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table. Case sensitivity, locale and
        ''' namespace are copied only when they differ from that table's DataSet, so settings
        ''' inherited from the DataSet stay inherited. table must belong to a DataSet, because its
        ''' DataSet properties are read. No columns are added here.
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
        ''' Serialization constructor: the base rebuilds the table from info, then InitVars runs on
        ''' the restored table.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldCustomerOEMIDColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerOEMID
            End Get
        End Property

        Public ReadOnly Property fldCustomerOEMDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerOEMDescription
            End Get
        End Property

        Public ReadOnly Property fldCustomerOEMActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerOEMActive
            End Get
        End Property

        ''' <summary>
        ''' Counts everything in Rows, including rows marked Deleted whose changes have not been
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes into Rows and casts to the typed row. An index outside 0 to Count - 1 throws.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrCustomerOEM
            Get
                Return DirectCast(Me.Rows(index), clsDrCustomerOEM)
            End Get
        End Property

        Public Event CustomerOEMRowChanging As CustomerOEMRowChangeEventHandler

        Public Event CustomerOEMRowChanged As CustomerOEMRowChangeEventHandler

        Public Event CustomerOEMRowDeleting As CustomerOEMRowChangeEventHandler

        Public Event CustomerOEMRowDeleted As CustomerOEMRowChangeEventHandler

    End Class

End Class
