' Builds and runs SQL against the OrderTemplates table, filters OrderTemplates rows already loaded
' into memory, creates the SqlParameter objects these methods consume, and defines the typed table
' that holds the rows. Callers build parameters with the Param helpers, whose names are the column
' names with a leading "@". The Fill and Delete methods turn each parameter into a WHERE term
' joined by AND, while the Lookup methods turn them into DataTable.Select filter text. Overloads
' that take a connection or a transaction use the caller's connection, and the others open their
' own from Connection.RalbetoConnectionString. Every method except the Param helpers rethrows
' thread aborts unchanged and wraps other failures in an ApplicationException that keeps the
' original as InnerException.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplates
#Region " Fill "

    ''' <summary>
    ''' Loads OrderTemplates rows that match every parameter by equality, sorted by the term
    ''' OrderByTerm returns for strOrderBy. Rows are added to the DataSet's "OrderTemplates" table.
    ''' If stTransaction is set, the connection must be the one the transaction belongs to.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String

            Dim sspParam As SqlParameter
            Dim alstrWhere As New List(Of String)

            strSQL = _
                    "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                    "FROM [OrderTemplates]"

            ' Each parameter name, minus its "@", becomes a bracketed column name, so names must
            ' match columns exactly; one without "@" aborts before any SQL runs.
            For Each sspParam In aspParams
                If sspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sspParam.ParameterName)
                End If
                ' For example, @CompanyID with @OrderTemplateActive yields "[CompanyID] =
                ' @CompanyID" and "[OrderTemplateActive] = @OrderTemplateActive", later joined by
                ' " AND ".
                alstrWhere.Add("[" & sspParam.ParameterName.Trim("@"c) & "] = " & sspParam.ParameterName)
            Next sspParam

            ' With no parameters no WHERE clause is added, so the whole table is loaded.
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is appended only after the filter
            ' terms are joined.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds instead of the SqlCommand default of 30; a timeout surfaces as a
                ' SqlException and is wrapped below.
                scmCommand.CommandTimeout = 15
                ' A SqlParameter can belong to only one parameter collection, so callers should
                ' pass newly created parameters on each call rather than reuse ones given to an
                ' earlier command.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' SqlDataAdapter.Fill opens a closed connection and closes it again
                    ' afterwards, and it creates the "OrderTemplates" table in the DataSet if none
                    ' exists.
                    sdaAdapter.Fill(dsDataSet, "OrderTemplates")
                End Using
            End Using

        Catch ex As ThreadAbortException
            ' Rethrown as is so a thread abort is not converted into the ApplicationException
            ' below.
            Throw

        Catch ex As Exception
            ' The wrapper adds the table name to the message and keeps the underlying SqlException
            ' or other error as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same as FillSort, except that string-valued parameters are matched with LIKE and no ORDER BY
    ''' is added, so row order is whatever the server returns.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String

            Dim sspParam As SqlParameter
            Dim alstrWhere As New List(Of String)

            strSQL = _
                    "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                    "FROM [OrderTemplates]"

            For Each sspParam In aspParams
                If sspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sspParam.ParameterName)
                End If
                ' Only the runtime type of Value decides the operator: a pattern such as "%abc%"
                ' from LikeParamOrderTemplateDescription becomes "[OrderTemplateDescription] LIKE
                ' @OrderTemplateDescription", while integers and booleans still use "=".
                If TypeOf sspParam.Value Is String Then
                    alstrWhere.Add("[" & sspParam.ParameterName.Trim("@"c) & "] LIKE " & sspParam.ParameterName)
                Else
                    alstrWhere.Add("[" & sspParam.ParameterName.Trim("@"c) & "] = " & sspParam.ParameterName)
                End If
            Next sspParam

            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "OrderTemplates")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Combines FillLike's LIKE matching for string parameters with FillSort's ORDER BY.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String

            Dim sspParam As SqlParameter
            Dim alstrWhere As New List(Of String)

            strSQL = _
                    "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                    "FROM [OrderTemplates]"

            For Each sspParam In aspParams
                If sspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sspParam.ParameterName)
                End If
                If TypeOf sspParam.Value Is String Then
                    alstrWhere.Add("[" & sspParam.ParameterName.Trim("@"c) & "] LIKE " & sspParam.ParameterName)
                Else
                    alstrWhere.Add("[" & sspParam.ParameterName.Trim("@"c) & "] = " & sspParam.ParameterName)
                End If
            Next sspParam

            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            ' Appended after the WHERE clause, as in FillSort.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "OrderTemplates")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows whose OrderTemplateID equals intOrderTemplateID, adding them to the DataSet's
    ''' "OrderTemplates" table; if nothing matches, nothing is added.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer)

        Try
            Dim strSQL As String

            strSQL = _
                    "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] " & _
                    "FROM [OrderTemplates]" & _
                    " WHERE [OrderTemplateID] = @OrderTemplateID"

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' AddWithValue infers the Int type from the Integer argument.
                scmCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "OrderTemplates")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Delete "

    ''' <summary>
    ''' Deletes by ID on a connection it opens and disposes itself, so the statement runs outside
    ''' any transaction the caller holds and commits immediately.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intOrderTemplateID As Integer)

        Try
            Dim strSQL As String

            strSQL = _
                    "DELETE FROM [OrderTemplates]" & _
                    " WHERE [OrderTemplateID] = @OrderTemplateID"

            ' The Using block disposes the connection even if ExecuteNonQuery throws.
            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    scmCommand.ExecuteNonQuery()
                End Using
                scnConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Delete: Error deleting data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes rows matching every parameter by equality on a connection of its own. With no
    ''' parameters the statement has no WHERE clause and removes every row in the table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String

            Dim sspParam As SqlParameter
            Dim alstrWhere As New List(Of String)

            strSQL = _
                    "DELETE FROM [OrderTemplates]"

            ' The connection is opened before the parameter names are checked, so a name without
            ' "@" throws while it is open; the Using block still closes it.
            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()
                For Each sspParam In aspParams
                    If sspParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sspParam.ParameterName)
                    End If
                    alstrWhere.Add("[" & sspParam.ParameterName.Trim("@"c) & "] = " & sspParam.ParameterName)
                Next sspParam

                If alstrWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
                End If

                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddRange(aspParams)
                    scmCommand.ExecuteNonQuery()
                End Using
                scnConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Delete: Error deleting data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open, because ExecuteNonQuery does
    ''' not open it. No transaction is attached, so the call fails if that connection has a pending
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer)

        Try
            Dim strSQL As String

            strSQL = _
                    "DELETE FROM [OrderTemplates]" & _
                    " WHERE [OrderTemplateID] = @OrderTemplateID"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                scmCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Delete: Error deleting data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality-filtered delete on the caller's open connection without a transaction; an empty
    ''' parameter list deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String

            Dim sspParam As SqlParameter
            Dim alstrWhere As New List(Of String)

            strSQL = _
                    "DELETE FROM [OrderTemplates]"

            For Each sspParam In aspParams
                If sspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sspParam.ParameterName)
                End If
                alstrWhere.Add("[" & sspParam.ParameterName.Trim("@"c) & "] = " & sspParam.ParameterName)
            Next sspParam

            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                scmCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Delete: Error deleting data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by ID inside the caller's transaction, so the row removal commits or rolls back with
    ''' it; stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer)

        Try
            Dim strSQL As String

            strSQL = _
                    "DELETE FROM [OrderTemplates]" & _
                    " WHERE [OrderTemplateID] = @OrderTemplateID"

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                scmCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Delete: Error deleting data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality-filtered delete inside the caller's transaction; as with the other ParamArray
    ''' overloads, an empty parameter list deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String

            Dim sspParam As SqlParameter
            Dim alstrWhere As New List(Of String)

            strSQL = _
                    "DELETE FROM [OrderTemplates]"

            For Each sspParam In aspParams
                If sspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sspParam.ParameterName)
                End If
                alstrWhere.Add("[" & sspParam.ParameterName.Trim("@"c) & "] = " & sspParam.ParameterName)
            Next sspParam

            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                scmCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.Delete: Error deleting data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " LookupDataRow "

    ''' <summary>
    ''' Searches rows already in dtTable, without touching the database, and returns the first row
    ''' whose columns equal all parameter values, or Nothing if none match. Each parameter is turned
    ''' into a DataTable expression term, and the terms are joined with AND.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtOrderTemplates, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrderTemplates

        Dim alstrWhere As New List(Of String)

        Try
            Dim sspParam As SqlParameter
            Dim adrResults() As clsRalbetoDrOrderTemplates

            For Each sspParam In aspParams
                If sspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sspParam.ParameterName)
                End If
                If TypeOf sspParam.Value Is String Then
                    ' Strings are quoted, with embedded quotes doubled, so a value of O'Neil
                    ' becomes "OrderTemplateDescription = 'O''Neil'".
                    alstrWhere.Add(sspParam.ParameterName.Substring(1) & " = '" & CStr(sspParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sspParam.Value Is Boolean Then
                    ' CStr of a Boolean gives "True" or "False", which DataTable expressions
                    ' accept as literals.
                    alstrWhere.Add(sspParam.ParameterName.Substring(1) & " = " & CStr(CBool(sspParam.Value)))
                ElseIf TypeOf sspParam.Value Is DateTime Then
                    ' DataTable expressions take dates between # signs; the invariant culture
                    ' fixes the month-first order and separators regardless of the machine's
                    ' locale.
                    alstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sspParam.Value))
                ElseIf IsNumeric(sspParam.Value) Then
                    ' Invariant formatting keeps "." as the decimal separator, so 1.5 is written
                    ' as 1.5 and not as 1,5 under a comma-decimal locale.
                    alstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, sspParam.ParameterName.Substring(1) & " = {0}", sspParam.Value))
                ElseIf TypeOf sspParam.Value Is Guid Then
                    ' Guids are compared through their standard string form in quotes.
                    alstrWhere.Add(sspParam.ParameterName.Substring(1) & " = '" & CStr(sspParam.Value.ToString()) & "'")
                Else
                    ' Any other type is rejected. A Nothing value also lands here, and GetType
                    ' then raises, which the outer Catch wraps the same way.
                    Throw New ApplicationException("Cannot select by data type '" & sspParam.Value.GetType.ToString & "' on field [" & sspParam.ParameterName.Substring(1) & "]")
                End If
            Next sspParam

            ' With no parameters the joined filter is empty, and DataTable.Select with an empty
            ' filter returns every row, so the first row of the table is returned.
            adrResults = CType(dtTable.Select(String.Join(" AND ", alstrWhere.ToArray())), clsRalbetoDrOrderTemplates())
            If adrResults Is Nothing OrElse adrResults.Length = 0 Then
                Return Nothing
            End If

            ' Select is given no sort, so when several rows match, which one comes first is not
            ' defined by this code.
            Return adrResults(0)

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.LookupDataRowFromTable: Error filtering data in table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " LookupDataTable "

    ''' <summary>
    ''' Like LookupDataRowFromTable, but returns every matching row in a new
    ''' clsRalbetoDtOrderTemplates instead of only the first. An empty result gives an empty table,
    ''' not Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtOrderTemplates, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplates

        Dim alstrWhere As New List(Of String)

        Try
            Dim drSelected() As clsRalbetoDrOrderTemplates
            Dim drDataRow As clsRalbetoDrOrderTemplates
            ' The parameterless constructor sets the name "OrderTemplates" and runs InitClass, so
            ' the returned table gets its schema without copying anything from dtTable.
            Dim dtReturnTable As New clsRalbetoDtOrderTemplates
            Dim sspParam As SqlParameter

            For Each sspParam In aspParams
                If sspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sspParam.ParameterName)
                End If
                If TypeOf sspParam.Value Is String Then
                    alstrWhere.Add(sspParam.ParameterName.Substring(1) & " = '" & CStr(sspParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sspParam.Value Is Boolean Then
                    alstrWhere.Add(sspParam.ParameterName.Substring(1) & " = " & CStr(CBool(sspParam.Value)))
                ElseIf TypeOf sspParam.Value Is DateTime Then
                    alstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sspParam.Value))
                ElseIf IsNumeric(sspParam.Value) Then
                    alstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, sspParam.ParameterName.Substring(1) & " = {0}", sspParam.Value))
                ElseIf TypeOf sspParam.Value Is Guid Then
                    alstrWhere.Add(sspParam.ParameterName.Substring(1) & " = '" & CStr(sspParam.Value.ToString()) & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & sspParam.Value.GetType.ToString & "' on field [" & sspParam.ParameterName.Substring(1) & "]")
                End If
            Next sspParam

            ' Filter text is built exactly as in LookupDataRowFromTable; an empty parameter list
            ' selects all rows.
            drSelected = CType(dtTable.Select(String.Join(" AND ", alstrWhere.ToArray())), clsRalbetoDrOrderTemplates())
            If drSelected IsNot Nothing Then
                For Each drDataRow In drSelected
                    ' ImportRow copies each row's values and RowState into the new table, so edits
                    ' to the returned rows do not reach dtTable.
                    dtReturnTable.ImportRow(drDataRow)
                Next drDataRow
            End If

            Return dtReturnTable

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.LookupDataTableFromTable: Error filtering data in table ""OrderTemplates"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Param "

    ''' <summary>
    ''' Each helper names its parameter after its column with "@", which is the form the Fill,
    ''' Delete and Lookup builders require, and sets an explicit SqlDbType instead of leaving the
    ''' type to be inferred.
    ''' </summary>
    Friend Shared Function ParamOrderTemplateID(ByVal intOrderTemplateID As Integer) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@OrderTemplateID",
            .SqlDbType = SqlDbType.Int,
            .Value = intOrderTemplateID
        }
    End Function

    Friend Shared Function ParamOrderTemplateActive(ByVal blnOrderTemplateActive As Boolean) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@OrderTemplateActive",
            .SqlDbType = SqlDbType.Bit,
            .Value = blnOrderTemplateActive
        }
    End Function

    ''' <summary>
    ''' Gives an exact-value parameter: equality methods compare it directly, and FillLike also
    ''' compares it literally unless the text itself contains LIKE wildcards.
    ''' </summary>
    Friend Shared Function ParamOrderTemplateDescription(ByVal strOrderTemplateDescription As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@OrderTemplateDescription",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strOrderTemplateDescription
        }
    End Function

    ''' <summary>
    ''' Wraps the text for a "contains" LIKE match and brackets any '[', '%' or '_' so each matches
    ''' literally. For example, "50%" becomes "%50[%]%". Only FillLike and FillLikeSort use LIKE;
    ''' the equality methods would compare this pattern literally. strOrderTemplateDescription must
    ''' not be Nothing, since Replace is called on it.
    ''' </summary>
    Friend Shared Function LikeParamOrderTemplateDescription(ByVal strOrderTemplateDescription As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@OrderTemplateDescription",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strOrderTemplateDescription) & "%"
        }
    End Function

    Friend Shared Function ParamCompanyID(ByVal intCompanyID As Integer) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@CompanyID",
            .SqlDbType = SqlDbType.Int,
            .Value = intCompanyID
        }
    End Function

#End Region

    Partial Friend Class clsRalbetoDtOrderTemplates
        Inherits TypedTableBase(Of clsRalbetoDrOrderTemplates)

#Region " Columns "

        ''' <summary>
        ''' Expose the column objects held in the m_dc fields, so callers can address a column by
        ''' object instead of by name.
        ''' </summary>
        Public ReadOnly Property OrderTemplateIDColumn() As DataColumn
            Get
                Return Me.m_dcOrderTemplateID
            End Get
        End Property

        Public ReadOnly Property OrderTemplateActiveColumn() As DataColumn
            Get
                Return Me.m_dcOrderTemplateActive
            End Get
        End Property

        Public ReadOnly Property OrderTemplateDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcOrderTemplateDescription
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.m_dcCompanyID
            End Get
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' The table name is set to "OrderTemplates", the same name the Fill methods pass to the
        ''' adapter, so a table of this type placed in the DataSet under that name receives the
        ''' loaded rows. BeginInit and EndInit wrap InitClass so the setup is applied as one
        ''' initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "OrderTemplates"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies settings from an existing table; table.DataSet must not be Nothing, since each
        ''' comparison reads from it.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only where the source table differs
            ' from its DataSet, so otherwise the values that come from the DataSet are left alone.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Serialization constructor: the base restores the table from info, then InitVars runs
        ''' against the restored table.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#End Region

#Region " OrderTemplatesRowChanging "

        Public Event OrderTemplatesRowChanging As OrderTemplatesRowChangeEventHandler

#End Region


#Region " Count "

        ''' <summary>
        ''' Reports how many rows are currently in the table, whatever their RowState.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region

#Region " Item "

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrOrderTemplates
            Get
                ' Throws if the index is out of range or the row is not a clsRalbetoDrOrderTemplates.
                Return CType(Me.Rows(index), clsRalbetoDrOrderTemplates)
            End Get
        End Property

#End Region

    End Class

End Class
