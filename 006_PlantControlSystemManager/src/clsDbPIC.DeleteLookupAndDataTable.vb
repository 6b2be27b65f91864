' Reads and deletes rows of the SQL Server table PIC and filters PIC rows already held in memory,
' through shared methods of clsDbPIC and a typed table clsDtPIC for those rows. Callers build
' SqlParameter objects with the Param and LikeParam helpers. The Fill, Delete and Lookup methods
' turn each parameter name, minus its '@', into a column condition and join the conditions with
' AND. Database methods either open their own connection from Connection.PcsConnectionString or
' use the caller's connection and optional transaction, and failures inside them, except thread
' aborts, are rewrapped as ApplicationException naming the table. The Lookup methods never touch
' the database; they turn parameter values into a DataTable.Select filter over a clsDtPIC, whose
' row type lets the results be cast to clsDrPIC arrays.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbPIC

#Region " Public Methods Fill, FillLikeSort"

    ''' <summary>
    ''' Appends the PIC rows that match all given criteria to dsDataSet, sorted by strOrderBy.
    ''' strOrderBy is placed after ORDER BY as written and must be a column list, or the
    ''' statement fails; an empty one leaves the rows unsorted. With no parameters all rows are
    ''' loaded.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                    ByVal strOrderBy As String, _
                                    ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Build WHERE statement based on parameters like
            Dim strListWhere As New List(Of String)
            Dim strSQL As String = _
                            "SELECT [fldPICCode], " & _
                             "[fldPICName] " & _
                             "FROM [PIC]"
            ' Each parameter name becomes a bracketed column name, so names must match PIC columns
            ' exactly; values never enter the SQL text, only the parameter placeholders do.
            For Each spParameter As SqlParameter In aspParams

                ' Names without the leading '@' are rejected before any SQL is built, since the
                ' same name serves both as the column (after trimming) and as the placeholder in
                ' the statement.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                            + "Parameter: " + spParameter.ParameterName)
                End If

                ' String values are compared with LIKE so the wildcards added by the LikeParam
                ' helpers take effect; all other types use '='. For example
                ' LikeParamfldPICName("ab") gives "[fldPICName] LIKE @fldPICName" with a value
                ' wrapped in % signs. ParamfldPICCode also carries a string, so it goes through
                ' LIKE here as well.
                If TypeOf spParameter.Value Is String Then
                    ' Trim removes '@' from both ends of the name: "@fldPICCode" gives the column
                    ' [fldPICCode].
                    strListWhere.Add("[" + spParameter.ParameterName.Trim("@"c) _
                    + "] LIKE " + spParameter.ParameterName)
                Else
                    strListWhere.Add("[" + spParameter.ParameterName.Trim("@"c) _
                        + "] = " + spParameter.ParameterName)
                End If
            Next
            If strListWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strListWhere.ToArray(), " AND ")
            End If
            ' The sort term is appended in every case, after FROM [PIC] when there are no
            ' conditions or after the last condition otherwise.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            ' A SqlParameter can belong to only one command's collection and stays attached after
            ' that command is disposed, so every call needs freshly built parameters, such as the
            ' ones the Param helpers return.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, _
                stTransaction)
                ' Timeout in seconds; a slower query raises a SqlException, which the handler
                ' below wraps.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to SELECT command
                cmdSelect.Parameters.AddRange(aspParams)

                ' Execute the command making sure the connection gets closed in
                ' the end
                Using daData As New SqlDataAdapter(cmdSelect)
                    ' Fill opens scConnection if it is closed and closes it again afterwards, but
                    ' leaves an open connection open. Rows go into the DataSet's PIC table, which
                    ' is created if missing. Repeated calls add duplicate rows unless that table
                    ' has a primary key.
                    daData.Fill(dsDataSet, "PIC")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so they are not hidden inside the wrapping
            ' ApplicationException below.
            Throw
        Catch excError As Exception
            ' The original exception is kept as InnerException and its message is appended to the
            ' new one.
            Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table """ _
                    + "PIC" + """: " + excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the rows whose fldPICCode equals strfldPICCode to dsDataSet. If the connection has a
    ''' pending local transaction, stTransaction must be that transaction, because SqlCommand will
    ''' not run on such a connection without it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal strfldPICCode As String)
        Try
            Dim strSQL As String = _
                            "SELECT [fldPICCode], " & _
                             "[fldPICName] " & _
                             "FROM [PIC] " & _
                             "WHERE [fldPICCode] = @fldPICCode"
            Using cmdSelect As New SqlCommand(strSQL, scConnection, _
                stTransaction)

                cmdSelect.CommandTimeout = 30

                ' AddWithValue infers the type from the String and sends NVarChar, unlike the
                ' VarChar set by ParamfldPICCode. A Nothing code leaves the parameter without a
                ' value, so the command fails instead of matching anything.
                cmdSelect.Parameters.AddWithValue("@fldPICCode", _
                        strfldPICCode)

                ' Execute the command making sure the connection gets closed in
                ' the end
                Using daData As New SqlDataAdapter(cmdSelect)
                    daData.Fill(dsDataSet, "PIC")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table """ _
                    + "PIC" + """: " + excError.Message, excError)
        End Try
    End Sub

#End Region

#Region " Public Methods Delete "

    ''' <summary>
    ''' Deletes the rows with the given code on a connection opened just for this call and outside
    ''' any transaction, so the delete commits on its own and cannot be rolled back together with
    ''' other work.
    ''' </summary>
    Friend Shared Sub Delete(ByVal strfldPICCode As String)
        Try
            Dim strSQL As String = _
                            "DELETE FROM [PIC] WHERE " & _
                             "[fldPICCode] = @fldPICCode"
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)

                ' Opening is needed here because ExecuteNonQuery, unlike SqlDataAdapter.Fill, does
                ' not open a closed connection.
                cnPcs.Open()

                Using cmdDelete As New SqlCommand(strSQL, cnPcs)

                    cmdDelete.CommandTimeout = 30

                    cmdDelete.Parameters.AddWithValue("@fldPICCode", _
                            strfldPICCode)

                    ' The count of deleted rows is discarded, so a code with no match is not an
                    ' error.
                    cmdDelete.ExecuteNonQuery()
                End Using

                cnPcs.Close()

            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbPIC.Delete: Error deleting data from table """ _
                    + "PIC" + """: " + excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows that match every parameter, using '=', on a connection of its own. With no
    ''' parameters the statement has no WHERE clause and removes every row of PIC.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Build WHERE statement based on parameters like
            Dim strListWhere As New List(Of String)
            Dim strSQL As String = "DELETE FROM [PIC]"
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened before the parameter names are checked, so a bad name
                ' throws after opening; the Using block still disposes the connection in that
                ' case.
                cnPcs.Open()

                For Each spParameter As SqlParameter In aspParams

                    If Not spParameter.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. " _
                                + "Parameter: " + spParameter.ParameterName)
                    End If

                    ' Unlike FillLikeSort, strings are compared with '=' here, so a LikeParam
                    ' value with its surrounding % signs matches only that literal text.
                    strListWhere.Add("[" + spParameter.ParameterName.Trim("@"c) _
                            + "] = " + spParameter.ParameterName)
                Next
                If strListWhere.Count > 0 Then
                    strSQL += " WHERE " & Join(strListWhere.ToArray(), " AND ")
                End If

                Using cmdDelete As New SqlCommand(strSQL, cnPcs)

                    cmdDelete.CommandTimeout = 30

                    ' Add parameters to DELETE command
                    cmdDelete.Parameters.AddRange(aspParams)

                    cmdDelete.ExecuteNonQuery()
                End Using

                cnPcs.Close()

            End Using ' cnPcs As New SqlConnection(Connection.PcsConnectionString)
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbPIC.Delete: Error deleting data from table """ _
                    + "PIC" + """: " + excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows by code on the caller's connection, which must already be open. If that
    ''' connection has a pending local transaction, SqlCommand refuses to run without it, and the
    ''' transaction overload must be used instead.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                                ByVal strfldPICCode As String)
        Try
            Dim strSQL As String = _
                            "DELETE FROM [PIC] WHERE " & _
                             "[fldPICCode] = @fldPICCode"
            Using cmdDelete As New SqlCommand(strSQL, scConnection)

                cmdDelete.CommandTimeout = 30

                cmdDelete.Parameters.AddWithValue("@fldPICCode", _
                        strfldPICCode)

                cmdDelete.ExecuteNonQuery()
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbPIC.Delete: Error deleting data from table """ _
                    + "PIC" + """: " + excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-based delete on the caller's open connection without a transaction; an empty
    ''' parameter list again deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                                ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Build WHERE statement based on parameters like
            Dim strListWhere As New List(Of String)
            Dim strSQL As String = "DELETE FROM [PIC]"
            For Each spParameter As SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                            + "Parameter: " + spParameter.ParameterName)
                End If

                ' "@fldPICName" becomes the condition "[fldPICName] = @fldPICName", whatever the
                ' value's type.
                strListWhere.Add("[" + spParameter.ParameterName.Trim("@"c) _
                        + "] = " + spParameter.ParameterName)
            Next
            If strListWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strListWhere.ToArray(), " AND ")
            End If

            Using cmdDelete As New SqlCommand(strSQL, scConnection)

                cmdDelete.CommandTimeout = 30

                ' Add parameters to DELETE command
                cmdDelete.Parameters.AddRange(aspParams)

                cmdDelete.ExecuteNonQuery()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbPIC.Delete: Error deleting data from table """ _
                    + "PIC" + """: " + excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows by code inside stTransaction, so the change is undone if the caller rolls that
    ''' transaction back; scConnection must be the transaction's open connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                                ByVal strfldPICCode As String)
        Try
            Dim strSQL As String = _
                            "DELETE FROM [PIC] WHERE " & _
                             "[fldPICCode] = @fldPICCode"
            Using cmdDelete As New SqlCommand(strSQL, scConnection, _
                stTransaction)

                cmdDelete.CommandTimeout = 30

                cmdDelete.Parameters.AddWithValue("@fldPICCode", _
                        strfldPICCode)

                cmdDelete.ExecuteNonQuery()
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbPIC.Delete: Error deleting data from table """ _
                    + "PIC" + """: " + excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-based delete enlisted in stTransaction; every value type is compared with '='.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                                ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Build WHERE statement based on parameters like
            Dim strListWhere As New List(Of String)
            Dim strSQL As String = "DELETE FROM [PIC]"
            For Each spParameter As SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                            + "Parameter: " + spParameter.ParameterName)
                End If

                strListWhere.Add("[" + spParameter.ParameterName.Trim("@"c) _
                        + "] = " + spParameter.ParameterName)
            Next
            If strListWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strListWhere.ToArray(), " AND ")
            End If

            Using cmdDelete As New SqlCommand(strSQL, scConnection, _
                stTransaction)

                cmdDelete.CommandTimeout = 30

                ' Add parameters to DELETE command
                cmdDelete.Parameters.AddRange(aspParams)

                cmdDelete.ExecuteNonQuery()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbPIC.Delete: Error deleting data from table """ _
                    + "PIC" + """: " + excError.Message, excError)
        End Try
    End Sub

#End Region

#Region " Public Methods LookupDataRowFromTable, LookupDataTableFromTable "

    ''' <summary>
    ''' Returns the first row of dtTable that matches all parameters, or Nothing when none match,
    ''' filtering in memory with DataTable.Select rather than querying the database.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable( _
        ByVal dtTable As clsDbPIC.clsDtPIC, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDbPIC.clsDrPIC

        ' Result variable
        Dim drResult As clsDrPIC

        ' Build select statement based on parameters
        Dim selectConditions As New List(Of String)

        Try
            ' Each value is written as a literal in DataTable expression syntax, because Select
            ' takes a filter string and cannot bind parameters. The name after '@' must be a
            ' column of dtTable.
            For Each spParameter As SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                            + "Parameter: " + spParameter.ParameterName)
                End If

                ' Strings are tested first so that numeric-looking text stays quoted. Doubling
                ' single quotes keeps the literal whole, so it's is written 'it''s'.
                If TypeOf spParameter.Value Is String Then
                    selectConditions.Add(spParameter.ParameterName.Substring(1) & " = '" _
                                         & CStr(spParameter.Value) _
                                         .Replace("'", "''") & "'")
                ElseIf TypeOf spParameter.Value Is Boolean Then
                    ' Concatenating a Boolean writes True or False, which the expression parser
                    ' reads as Boolean constants.
                    selectConditions.Add(spParameter.ParameterName.Substring(1) & " = " _
                                         & CBool(spParameter.Value))
                ElseIf TypeOf spParameter.Value Is DateTime Then
                    ' Dates are written between # signs in invariant month/day/year form with
                    ' seven fractional digits. This keeps the filter independent of the current
                    ' culture and keeps full tick precision.
                    selectConditions.Add( _
                        String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
                                      spParameter.ParameterName.Substring(1) _
                                      & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParameter.Value))
                ElseIf IsNumeric(spParameter.Value) Then
                    ' Numbers are formatted with the invariant culture, so 2.5 is written with a
                    ' period, as the expression syntax expects; String and DateTime have already
                    ' been handled above.
                    selectConditions.Add( _
                        String.Format(CultureInfo.InvariantCulture.NumberFormat, _
                                      spParameter.ParameterName.Substring(1) _
                                      & " = {0}", spParameter.Value))
                ElseIf TypeOf spParameter.Value Is Guid Then
                    ' A Guid is written as quoted text in its default hyphenated form.
                    selectConditions.Add(spParameter.ParameterName.Substring(1) _
                                         & " = '" _
                                         & spParameter.Value.ToString() & "'")
                Else
                    ' Any other type ends here, including a Nothing value. For Nothing the GetType
                    ' call itself throws, and the handler below wraps either exception.
                    Throw New ApplicationException( _
                        "Cannot select by data type '" _
                        & spParameter.Value.GetType().ToString() _
                        & "' on field [" _
                        & spParameter.ParameterName.Substring(1) & "]")
                End If
            Next
            ' The cast to a clsDrPIC array holds because DataTable.Select builds its result array
            ' from GetRowType, which clsDtPIC overrides. With no parameters the filter is empty
            ' and Select returns every row, so the first row of the table comes back.
            Dim drResults() As clsDbPIC.clsDrPIC = _
                CType(dtTable.Select(String.Join(" AND ", selectConditions.ToArray())), clsDbPIC.clsDrPIC())

            If (drResults Is Nothing) OrElse (drResults.Length = 0) Then
                drResult = Nothing
            Else
                ' Only the first match is kept, and any further matches are ignored.
                drResult = drResults(0)
            End If

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                "clsDbPIC.LookupDataRowFromTable: Error filtering data in table """ _
                & "PIC" + """: " + excError.Message, excError)
        End Try

        Return drResult
    End Function

    ''' <summary>
    ''' Copies every row of dtTable that matches all parameters into a new, detached clsDtPIC, which
    ''' is empty when nothing matches. The source table is left unchanged.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable( _
        ByVal dtTable As clsDbPIC.clsDtPIC, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDbPIC.clsDtPIC

        Dim dtResult As clsDtPIC

        ' Build select statement based on parameters
        Dim selectConditions As New List(Of String)

        Try
            ' The new table gets the PIC columns from InitClass, which ImportRow needs because it
            ' places values by column name.
            dtResult = New clsDtPIC()

            For Each spParameter As SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                            + "Parameter: " + spParameter.ParameterName)
                End If

                If TypeOf spParameter.Value Is String Then
                    selectConditions.Add(spParameter.ParameterName.Substring(1) & " = '" _
                                         & CStr(spParameter.Value) _
                                         .Replace("'", "''") & "'")
                ElseIf TypeOf spParameter.Value Is Boolean Then
                    selectConditions.Add(spParameter.ParameterName.Substring(1) & " = " _
                                         & CBool(spParameter.Value))
                ElseIf TypeOf spParameter.Value Is DateTime Then
                    selectConditions.Add( _
                        String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
                                      spParameter.ParameterName.Substring(1) _
                                      & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParameter.Value))
                ElseIf IsNumeric(spParameter.Value) Then
                    selectConditions.Add( _
                        String.Format(CultureInfo.InvariantCulture.NumberFormat, _
                                      spParameter.ParameterName.Substring(1) _
                                      & " = {0}", spParameter.Value))
                ElseIf TypeOf spParameter.Value Is Guid Then
                    selectConditions.Add(spParameter.ParameterName.Substring(1) _
                                         & " = '" & spParameter.Value.ToString() & "'")
                Else
                    Throw New ApplicationException( _
                        "Cannot select by data type '" _
                        & spParameter.Value.GetType().ToString() _
                        & "' on field [" _
                        & spParameter.ParameterName.Substring(1) & "]")
                End If
            Next
            Dim drResults() As clsDbPIC.clsDrPIC = _
                CType(dtTable.Select(String.Join(" AND ", selectConditions.ToArray())), clsDbPIC.clsDrPIC())

            If Not drResults Is Nothing Then
                Dim drSelected As clsDbPIC.clsDrPIC
                For Each drSelected In drResults
                    ' ImportRow copies values and RowState, so rows added or modified in dtTable
                    ' keep that state in the result.
                    dtResult.ImportRow(drSelected)
                Next
            End If

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                "clsDbPIC.LookupDataTableFromTable: Error filtering data in table """ _
                & "PIC" + """: " + excError.Message, excError)
        End Try

        Return dtResult
    End Function

#End Region

#Region " Static methods for parameters "

    ''' <summary>
    ''' Builds an exact-value VarChar parameter as a new object on each call, since a SqlParameter
    ''' can join only one command.
    ''' </summary>
    Friend Shared Function ParamfldPICCode(ByVal strfldPICCode As String) As SqlParameter
        Return New SqlParameter With { _
                .ParameterName = "@fldPICCode", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = strfldPICCode}
    End Function

    ''' <summary>
    ''' Builds a contains pattern and escapes %, _ and [ for SQL Server LIKE, e.g.
    ''' "10%" becomes "%10[%]%". A Nothing argument throws here, outside any wrapping
    ''' handler.
    ''' </summary>
    Friend Shared Function LikeParamfldPICCode(ByVal strfldPICCode As String) As SqlParameter
        Return New SqlParameter With { _
                .ParameterName = "@fldPICCode", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = "%" & EscapeLikeWildcards(strfldPICCode) & "%"}
    End Function

    ''' <summary>
    ''' Name counterpart of the code helper. In FillLikeSort both this and the pattern variant are
    ''' compared with LIKE, because both values are strings.
    ''' </summary>
    Friend Shared Function ParamfldPICName(ByVal strfldPICName As String) As SqlParameter
        Return New SqlParameter With { _
                .ParameterName = "@fldPICName", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = strfldPICName}
    End Function

    ''' <summary>
    ''' The surrounding % signs make the pattern match the text anywhere in the name, and escaping
    ''' keeps wildcard characters in the input literal.
    ''' </summary>
    Friend Shared Function LikeParamfldPICName(ByVal strfldPICName As String) As SqlParameter
        Return New SqlParameter With { _
                .ParameterName = "@fldPICName", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = "%" & EscapeLikeWildcards(strfldPICName) & "%"}
    End Function

#End Region

    Partial Friend Class clsDtPIC
        Inherits TypedTableBase(Of clsDbPIC.clsDrPIC)


        ''' <summary>
        ''' Column references returned by the column properties; InitClass or InitVars sets them,
        ''' and they stay Nothing until one of those runs.
        ''' </summary>
        Private m_dcfldPICCode As DataColumn
        Private m_dcfldPICName As DataColumn

        ''' <summary>
        ''' BeginInit and EndInit bracket the column creation so the table is initialised as one
        ''' step before use.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "PIC"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and capacity settings from table but not its columns, so the column fields
        ''' stay Nothing. table must belong to a DataSet, because its CaseSensitive, Locale and
        ''' Namespace are compared with the DataSet's and copied only where they differ.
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
        ''' The base constructor restores the columns from serialized data, so InitVars only needs
        ''' to rebind the two fields by column name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldPICCodeColumn() As DataColumn
            Get
                Return m_dcfldPICCode
            End Get
        End Property

        Public ReadOnly Property fldPICNameColumn() As DataColumn
            Get
                Return m_dcfldPICName
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder creates every row as clsDrPIC.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDbPIC.clsDrPIC
            Get
                Return CType(Me.Rows(index), clsDbPIC.clsDrPIC)
            End Get
        End Property

        Public Event PICRowChanging As PICRowChangeEventHandler

        Public Event PICRowChanged As PICRowChangeEventHandler

        Public Event PICRowDeleting As PICRowChangeEventHandler

        Public Event PICRowDeleted As PICRowChangeEventHandler

        Public Overloads Sub AddPICRow(ByVal row As clsDbPIC.clsDrPIC)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values fill ItemArray in the column order set by InitClass, code first and then name;
        ''' Rows.Add then enforces the non-null rule on both columns.
        ''' </summary>
        Public Overloads Function AddPICRow( _
                    ByVal fldPICCode As String, _
                    ByVal fldPICName As String) As clsDbPIC.clsDrPIC
            Dim rowclsDrPIC As clsDbPIC.clsDrPIC = CType(Me.NewRow, clsDbPIC.clsDrPIC)
            Dim columnValuesArray() As Object = New Object() {fldPICCode, fldPICName}
            rowclsDrPIC.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrPIC)
            Return rowclsDrPIC
        End Function

        ''' <summary>
        ''' The base Clone creates the copy through CreateInstance, and InitVars then points the
        ''' copy's column fields at its own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPIC = CType(MyBase.Clone, clsDtPIC)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPIC()
        End Function

        ''' <summary>
        ''' A lookup by a name the table lacks returns Nothing, and the matching column property
        ''' then returns Nothing too.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldPICCode = Me.Columns(clsDbPIC.FieldNamefldPICCode)
            m_dcfldPICName = Me.Columns(clsDbPIC.FieldNamefldPICName)
        End Sub

        Private Sub InitClass()
            ' Both columns hold String and reject DBNull, so a row needs a code and a name before
            ' it can be added.
            m_dcfldPICCode = New System.Data.DataColumn(clsDbPIC.FieldNamefldPICCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldPICCode.AllowDBNull = False
            Me.Columns.Add(m_dcfldPICCode)
            m_dcfldPICName = New System.Data.DataColumn(clsDbPIC.FieldNamefldPICName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldPICName.AllowDBNull = False
            Me.Columns.Add(m_dcfldPICName)
        End Sub

        ''' <summary>
        ''' The new row stays detached until it is passed to AddPICRow(row).
        ''' </summary>
        Public Function NewPICRow() As clsDbPIC.clsDrPIC
            Return CType(Me.NewRow, clsDbPIC.clsDrPIC)
        End Function

        ''' <summary>
        ''' Makes the table create clsDrPIC rows, which the casts in Item, NewPICRow and AddPICRow
        ''' depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder( _
                    ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPIC(builder)
        End Function

        ''' <summary>
        ''' Also sets the element type of the arrays Select returns, which the Lookup methods cast
        ''' to clsDrPIC().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDbPIC.clsDrPIC)
        End Function

        Protected Overrides Sub OnRowChanged( _
                    ByVal e As DataRowChangeEventArgs)
            ' The base handler runs first. PICRowChangedEvent is the backing delegate VB creates
            ' for the event, so the typed event args are built only when someone has subscribed.
            MyBase.OnRowChanged(e)
            If (Not (Me.PICRowChangedEvent) Is Nothing) Then
                RaiseEvent PICRowChanged(Me, New clsDtPICRowChangeEventArgs(CType(e.Row, clsDbPIC.clsDrPIC), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging( _
                    ByVal e As DataRowChangeEventArgs)
            ' Raised before the change is committed, with the pending action in e.Action; the base
            ' handler runs first, as in OnRowChanged.
            MyBase.OnRowChanging(e)
            If (Not (Me.PICRowChangingEvent) Is Nothing) Then
                RaiseEvent PICRowChanging(Me, New clsDtPICRowChangeEventArgs(CType(e.Row, clsDbPIC.clsDrPIC), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted( _
                    ByVal e As DataRowChangeEventArgs)
            ' The row passed on is already deleted, so handlers can read its values only through
            ' DataRowVersion.Original.
            MyBase.OnRowDeleted(e)
            If (Not (Me.PICRowDeletedEvent) Is Nothing) Then
                RaiseEvent PICRowDeleted(Me, New clsDtPICRowChangeEventArgs(CType(e.Row, clsDbPIC.clsDrPIC), e.Action))
            End If
        End Sub

    End Class

End Class
