' Removes and filters rows of the SpecieFastGrade table, both in the database and in an in-memory
' typed table, and defines that typed table. Six Delete overloads differ in who owns the
' connection and transaction, and in whether rows are chosen by the two Int16 key fields or by a
' variable list of SqlParameter objects. The Param factory functions build those parameters with
' an "@" name, and the code strips the "@" back off to get the column name. The two lookup
' functions turn the same parameters into a DataTable expression run against a
' clsDtSpecieFastGrade, whose column fields must be bound before its column properties return
' anything. Each Delete and lookup routine rethrows any failure other than a thread abort as an
' ApplicationException naming the method and table, with the caught exception as inner exception.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSpecieFastGrade

    '**********************************************************************
    '''<summary>
    ''' Deletes data from the [SpecieFastGrade] table in the database.
    '''</summary>
    '''<param name="shtfldSpecieCode">Record identifier 1 (of 2).</param>
    '''<param name="shtfldSpeciesFastGradeID">Record identifier 2 (of 2).</param>
    '**********************************************************************
    Friend Shared Sub Delete(ByVal shtfldSpecieCode As Int16, ByVal shtfldSpeciesFastGradeID As Int16)

        ' The Try also covers connection setup, so a bad connection string or an unreachable
        ' server is reported through the same ApplicationException as a failed delete.
        Try
            ' Both key fields appear in the WHERE clause, so only rows matching that exact pair
            ' are removed; the values travel as parameters, never as text inside the SQL.
            Dim strSqlCommand As String = "DELETE FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            ' This overload owns its connection: it opens a new one, and the Using block disposes
            ' it even when the delete throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    ' The delete has thirty seconds to finish before SqlClient raises a timeout,
                    ' which the Catch below then wraps.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int16 argument, giving SmallInt,
                    ' the same type the ParamfldSpecieCode helper sets explicitly.
                    scCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    scCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                    ' The count of deleted rows is discarded, so a key pair that matches nothing
                    ' completes without error.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch xException As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so callers still see it as an abort; this Catch
            ' must stay before the general one, which would otherwise take it.
            Throw
        Catch xException As Exception
            ' Any other failure, a SqlException included, becomes an ApplicationException whose
            ' message carries the method, the table and the caught exception's message, with that
            ' exception kept as InnerException.
            Throw New ApplicationException("clsDbSpecieFastGrade.Delete: Error deleting data from table ""SpecieFastGrade"": " + xException.Message, xException)
        End Try
    End Sub

    '**********************************************************************
    '''<summary>
    ''' Deletes data from the [SpecieFastGrade] table in the database.
    '''</summary>
    '''<param name="aspParams">Parameters specifying which data to delete. Examples: 
    '''<code>Delete(ParamfldSpecieCode(123), ParamfldSpeciesFastGradeID(123))</code>
    '''<code>Delete(ParamfldGradeCode("abc"))</code>
    '''</param>
    '**********************************************************************
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlCommand As String
            Dim pmTemp As SqlParameter
            ' Collects one "[column] = @name" term per parameter; the terms are later joined with
            ' AND.
            Dim aliWhereClauseParams As New Generic.List(Of String)

            strSqlCommand = "DELETE FROM [SpecieFastGrade]"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                For Each pmTemp In aspParams
                    ' Each name must begin with "@" because the same string is both the
                    ' placeholder in the SQL and, without the "@", the column name. The
                    ' ApplicationException thrown here is caught below and wrapped in a second
                    ' one.
                    If Not pmTemp.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pmTemp.ParameterName)
                    End If

                    ' Trim removes every "@" from both ends of the name, so
                    ' ParamfldGradeCode("abc") yields the term "[fldGradeCode] = @fldGradeCode";
                    ' the parameter name therefore has to equal the column name.
                    aliWhereClauseParams.Add("[" + pmTemp.ParameterName.Trim(New Char() {"@"c}) + "] = " + pmTemp.ParameterName)
                Next
                ' With no parameters the WHERE clause is left off, and the statement deletes every
                ' row in the table.
                If aliWhereClauseParams.Count > 0 Then
                    ' For ParamfldSpecieCode(123) and ParamfldSpeciesFastGradeID(4) the text
                    ' becomes "DELETE FROM [SpecieFastGrade] WHERE [fldSpecieCode] =
                    ' @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID".
                    strSqlCommand += " WHERE " + Join(aliWhereClauseParams.ToArray(), " AND ")
                End If

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to the command with the
                    ' SqlDbType and value they were built with, and their names must match the
                    ' placeholders in the joined clause.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch xException As System.Threading.ThreadAbortException
            Throw
        Catch xException As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Delete: Error deleting data from table ""SpecieFastGrade"": " + xException.Message, xException)
        End Try
    End Sub

    '**********************************************************************
    '''<summary>
    ''' Deletes data from the [SpecieFastGrade] table in the database.
    '''</summary>
    '''<param name="scConnection">Existing SqlConnection object. The connection must be open.</param>
    '''<param name="shtfldSpecieCode">Record identifier 1 (of 2).</param>
    '''<param name="shtfldSpeciesFastGradeID">Record identifier 2 (of 2).</param>
    '**********************************************************************
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal shtfldSpecieCode As Int16, ByVal shtfldSpeciesFastGradeID As Int16)

        ' Nothing here opens, closes or disposes scConnection; the caller owns it, and it must
        ' already be open or ExecuteNonQuery fails and the error is wrapped below.
        Try
            Dim strSqlCommand As String = "DELETE FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            ' Only the command is disposed at the end of this Using block, so the connection stays
            ' open for the caller's next statement.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                scCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch xException As System.Threading.ThreadAbortException
            Throw
        Catch xException As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Delete: Error deleting data from table ""SpecieFastGrade"": " + xException.Message, xException)
        End Try
    End Sub

    '**********************************************************************
    '''<summary>
    ''' Deletes data from the [SpecieFastGrade] table in the database.
    '''</summary>
    '''<param name="scConnection">Existing SqlConnection object. The connection must be open.</param>
    '''<param name="aspParams">Parameters specifying which data to delete. Examples: 
    '''<code>Delete(scConnection, ParamfldSpecieCode(123), ParamfldSpeciesFastGradeID(123))</code>
    '''<code>Delete(scConnection, ParamfldGradeCode("abc"))</code>
    '''</param>
    '**********************************************************************
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Builds the clause the same way as the self-connecting ParamArray overload, but runs on
        ' the caller's open connection and leaves it open afterwards.
        Try
            Dim strSqlCommand As String
            Dim pmTemp As SqlParameter
            Dim aliWhereClauseParams As New Generic.List(Of String)

            strSqlCommand = "DELETE FROM [SpecieFastGrade]"

            For Each pmTemp In aspParams
                If Not pmTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pmTemp.ParameterName)
                End If

                aliWhereClauseParams.Add("[" + pmTemp.ParameterName.Trim(New Char() {"@"c}) + "] = " + pmTemp.ParameterName)
            Next
            ' As in the other ParamArray overloads, an empty parameter list removes every row,
            ' here through the caller's connection.
            If aliWhereClauseParams.Count > 0 Then
                strSqlCommand += " WHERE " + Join(aliWhereClauseParams.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch xException As System.Threading.ThreadAbortException
            Throw
        Catch xException As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Delete: Error deleting data from table ""SpecieFastGrade"": " + xException.Message, xException)
        End Try
    End Sub

    '**********************************************************************
    '''<summary>
    ''' Deletes data from the [SpecieFastGrade] table in the database.
    '''</summary>
    '''<param name="scConnection">Existing SqlConnection object. The connection must be open.</param>
    '''<param name="stTransaction">Existing SqlTransaction object. The transaction must be active.</param>
    '''<param name="shtfldSpecieCode">Record identifier 1 (of 2).</param>
    '''<param name="shtfldSpeciesFastGradeID">Record identifier 2 (of 2).</param>
    '**********************************************************************
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldSpecieCode As Int16, ByVal shtfldSpeciesFastGradeID As Int16)

        Try
            Dim strSqlCommand As String = "DELETE FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            ' Passing stTransaction enlists the command, so the delete commits or rolls back with
            ' the caller's other work; SqlClient rejects a command without it while the connection
            ' has a local transaction pending.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                scCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch xException As System.Threading.ThreadAbortException
            Throw
        Catch xException As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Delete: Error deleting data from table ""SpecieFastGrade"": " + xException.Message, xException)
        End Try
    End Sub

    '**********************************************************************
    '''<summary>
    ''' Deletes data from the [SpecieFastGrade] table in the database.
    '''</summary>
    '''<param name="scConnection">Existing SqlConnection object. The connection must be open.</param>
    '''<param name="stTransaction">Existing SqlTransaction object. The transaction must be active.</param>
    '''<param name="aspParams">Parameters specifying which data to delete. Examples: 
    '''<code>Delete(scConnection, stTransaction, ParamfldSpecieCode(123), ParamfldSpeciesFastGradeID(123))</code>
    '''<code>Delete(scConnection, stTransaction, ParamfldGradeCode("abc"))</code>
    '''</param>
    '**********************************************************************
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlCommand As String
            Dim pmTemp As SqlParameter
            Dim aliWhereClauseParams As New Generic.List(Of String)

            strSqlCommand = "DELETE FROM [SpecieFastGrade]"

            For Each pmTemp In aspParams
                If Not pmTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pmTemp.ParameterName)
                End If

                aliWhereClauseParams.Add("[" + pmTemp.ParameterName.Trim(New Char() {"@"c}) + "] = " + pmTemp.ParameterName)
            Next
            ' An empty parameter list still deletes every row, but inside the caller's
            ' transaction, so a rollback restores them.
            If aliWhereClauseParams.Count > 0 Then
                strSqlCommand += " WHERE " + Join(aliWhereClauseParams.ToArray(), " AND ")
            End If

            ' The command joins the caller's transaction here, so the connection must be the one
            ' the transaction was started on.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch xException As System.Threading.ThreadAbortException
            Throw
        Catch xException As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Delete: Error deleting data from table ""SpecieFastGrade"": " + xException.Message, xException)
        End Try
    End Sub

    '**********************************************************************
    '''<summary>
    ''' Searches the [SpecieFastGrade] table and returns a DataRow, or Nothing.
    '''</summary>
    '''<param name="dtTable">DataTable.</param>
    '''<param name="aspParams">Parameters specifying which data to filter. Examples: 
    '''<code>LookupDataRowFromTable(dtTable, ParamfldSpecieCode(123), ParamfldSpeciesFastGradeID(123))</code>
    '''<code>LookupDataRowFromTable(dtTable, ParamfldGradeCode("abc"))</code>
    '''</param>
    '**********************************************************************
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtSpecieFastGrade, ByVal ParamArray aspParams() As SqlParameter) As clsDrSpecieFastGrade

        ' The lookup builds a DataTable.Select filter expression instead of SQL, so nothing
        ' reaches the database; only rows already loaded into dtTable are searched.
        Dim strFilter As String
        Dim pmTemp As SqlParameter
        Dim drTemp() As clsDrSpecieFastGrade
        Dim aliWhereClauseParams As New Generic.List(Of String)

        Try
            For Each pmTemp In aspParams
                ' The "@" prefix is required here too, but the column name is taken with
                ' Substring(1), which removes just that first character and leaves the name
                ' unbracketed in the expression.
                If Not pmTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pmTemp.ParameterName)
                End If

                ' The type tests run in a fixed order. Strings come first, so a numeric-looking
                ' string such as "123" is still compared as quoted text. Boolean and DateTime come
                ' before IsNumeric so they get their own literal forms.
                If TypeOf (pmTemp.Value) Is String Then
                    ' Single quotes are doubled for the expression syntax, so
                    ' ParamfldGradeCode("O'K") gives fldGradeCode = 'O''K'.
                    aliWhereClauseParams.Add(pmTemp.ParameterName.Substring(1) + " = '" + CStr(pmTemp.Value).Replace("'", "''") + "'")
                ElseIf TypeOf (pmTemp.Value) Is Boolean Then
                    ' CStr of a Boolean gives "True" or "False", which the expression parser
                    ' accepts as Boolean literals.
                    aliWhereClauseParams.Add(pmTemp.ParameterName.Substring(1) + " = " + CStr(CBool(pmTemp.Value)))
                ElseIf TypeOf (pmTemp.Value) Is DateTime Then
                    ' Dates are written between # signs in month/day/year order with the invariant
                    ' culture, so the "/" and ":" separators do not follow the machine's regional
                    ' settings; the seven fraction digits keep the full tick precision of the
                    ' value.
                    aliWhereClauseParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pmTemp.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pmTemp.Value))
                ElseIf IsNumeric(pmTemp.Value) Then
                    ' The invariant number format keeps "." as the decimal separator;
                    ' ParamfldSpecieCode(123) yields fldSpecieCode = 123.
                    aliWhereClauseParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, pmTemp.ParameterName.Substring(1) + " = {0}", pmTemp.Value))
                ElseIf TypeOf (pmTemp.Value) Is Guid Then
                    ' A Guid is compared through its string form in quotes.
                    aliWhereClauseParams.Add(pmTemp.ParameterName.Substring(1) + " = '" + pmTemp.Value.ToString + "'")
                Else
                    ' Any other type, DBNull included, ends here. A value of Nothing also lands in
                    ' this branch, where reading its type fails, and either error is wrapped by
                    ' the Catch below.
                    Throw New ApplicationException("Cannot select by data type '" + pmTemp.Value.GetType.ToString + "' on field [" + pmTemp.ParameterName.Substring(1) + "]")
                End If
            Next
            ' The terms are joined with AND, so a row must match every parameter; with no
            ' parameters the filter is empty and Select returns all rows.
            strFilter = String.Join(" AND ", aliWhereClauseParams.ToArray())

            drTemp = CType(dtTable.Select(strFilter), clsDrSpecieFastGrade())
            ' A lookup with no match returns Nothing rather than throwing, so callers must test
            ' the result.
            If drTemp Is Nothing OrElse drTemp.Length = 0 Then
                Return Nothing
            End If

            ' When several rows match, only the first element of the array Select returns is given
            ' back.
            Return drTemp(0)
        Catch xException As System.Threading.ThreadAbortException
            Throw
        Catch xException As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.LookupDataRowFromTable: Error filtering data in table ""SpecieFastGrade"": " + xException.Message, xException)
        End Try
    End Function

    '**********************************************************************
    '''<summary>
    ''' Searches the [SpecieFastGrade] table and returns a new, filtered
    ''' DataTable containing all matching rows.
    '''</summary>
    '''<param name="dtTable">DataTable.</param>
    '''<param name="aspParams">Parameters specifying which data to filter. Examples: 
    '''<code>LookupDataTableFromTable(dtTable, ParamfldSpecieCode(123), ParamfldSpeciesFastGradeID(123))</code>
    '''<code>LookupDataTableFromTable(dtTable, ParamfldGradeCode("abc"))</code>
    '''</param>
    '**********************************************************************
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtSpecieFastGrade, ByVal ParamArray aspParams() As SqlParameter) As clsDtSpecieFastGrade

        Dim strFilter As String
        Dim pmTemp As SqlParameter
        Dim drTemp() As clsDrSpecieFastGrade
        Dim drTempROW As clsDrSpecieFastGrade
        Dim dtNewTable As clsDtSpecieFastGrade
        Dim aliWhereClauseParams As New Generic.List(Of String)

        Try
            ' The parameterless constructor creates the result table with the full schema before
            ' filtering, so the function returns an empty table, never Nothing, when nothing
            ' matches.
            dtNewTable = New clsDtSpecieFastGrade()

            ' This filter construction repeats LookupDataRowFromTable term for term, so a change
            ' to the literal rules has to be made in both.
            For Each pmTemp In aspParams
                If Not pmTemp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pmTemp.ParameterName)
                End If

                If TypeOf (pmTemp.Value) Is String Then
                    aliWhereClauseParams.Add(pmTemp.ParameterName.Substring(1) + " = '" + CStr(pmTemp.Value).Replace("'", "''") + "'")
                ElseIf TypeOf (pmTemp.Value) Is Boolean Then
                    aliWhereClauseParams.Add(pmTemp.ParameterName.Substring(1) + " = " + CStr(CBool(pmTemp.Value)))
                ElseIf TypeOf (pmTemp.Value) Is DateTime Then
                    aliWhereClauseParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pmTemp.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pmTemp.Value))
                ElseIf IsNumeric(pmTemp.Value) Then
                    aliWhereClauseParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, pmTemp.ParameterName.Substring(1) + " = {0}", pmTemp.Value))
                ElseIf TypeOf (pmTemp.Value) Is Guid Then
                    aliWhereClauseParams.Add(pmTemp.ParameterName.Substring(1) + " = '" + pmTemp.Value.ToString + "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" + pmTemp.Value.GetType.ToString + "' on field [" + pmTemp.ParameterName.Substring(1) + "]")
                End If
            Next
            strFilter = String.Join(" AND ", aliWhereClauseParams.ToArray())

            drTemp = CType(dtTable.Select(strFilter), clsDrSpecieFastGrade())
            If drTemp IsNot Nothing Then

                For Each drTempROW In drTemp
                    ' ImportRow copies each row's values and row state into the new table, so
                    ' edits to the returned rows do not change dtTable.
                    dtNewTable.ImportRow(drTempROW)
                Next

            End If

            Return dtNewTable
        Catch xException As System.Threading.ThreadAbortException
            Throw
        Catch xException As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.LookupDataTableFromTable: Error filtering data in table ""SpecieFastGrade"": " + xException.Message, xException)
        End Try
    End Function

    '**********************************************************************
    '''<summary>
    ''' Returns a Parameter for field "fldSpecieCode".
    '''</summary>
    '**********************************************************************
    Friend Shared Function ParamfldSpecieCode(ByVal shtfldSpecieCode As Int16) As SqlParameter

        ' SqlDbType is set explicitly to SmallInt, and the Int16 value sends the lookup functions
        ' down their numeric branch.
        Return New SqlParameter() With {.ParameterName = "@fldSpecieCode", .SqlDbType = SqlDbType.SmallInt, .Value = shtfldSpecieCode}
    End Function

    '**********************************************************************
    '''<summary>
    ''' Returns a Parameter for field "fldSpeciesFastGradeID".
    '''</summary>
    '**********************************************************************
    Friend Shared Function ParamfldSpeciesFastGradeID(ByVal shtfldSpeciesFastGradeID As Int16) As SqlParameter

        ' Built like ParamfldSpecieCode, so it can be combined with it to name one row by both key
        ' fields.
        Return New SqlParameter() With {.ParameterName = "@fldSpeciesFastGradeID", .SqlDbType = SqlDbType.SmallInt, .Value = shtfldSpeciesFastGradeID}
    End Function

    '**********************************************************************
    '''<summary>
    ''' Returns a Parameter for field "fldGradeCode".
    '''</summary>
    '**********************************************************************
    Friend Shared Function ParamfldGradeCode(ByVal strfldGradeCode As String) As SqlParameter

        ' A VarChar parameter with a String value sends the lookup functions down the quoted-text
        ' branch and gives the Delete overloads an "[fldGradeCode] = @fldGradeCode" term.
        Return New SqlParameter() With {.ParameterName = "@fldGradeCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldGradeCode}
    End Function

    '**********************************************************************
    '''<summary>
    ''' Returns a "like" Parameter for varchar field "fldGradeCode".
    '''</summary>
    '**********************************************************************
    Friend Shared Function LikeParamfldGradeCode(ByVal strfldGradeCode As String) As SqlParameter

        ' Literal %, _ and [ are escaped and the value is wrapped for a contains match, so
        ' "ab%" becomes "%ab[%]%".
        Return New SqlParameter() With {.ParameterName = "@fldGradeCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" + EscapeLikeWildcards(strfldGradeCode) + "%"}
    End Function


    '''<summary>
    ''' Represents the strongly named DataTable class.
    '''</summary>
    Friend Partial Class clsDtSpecieFastGrade
        Inherits TypedTableBase(Of clsDrSpecieFastGrade)

        ''' <summary>
        ''' These fields are cached references to the three columns, returned by the column
        ''' properties. InitClass sets them for a new table, and InitVars rebinds them by name
        ''' whenever the columns are created elsewhere.
        ''' </summary>
        Private m_dcfldSpecieCode As DataColumn
        Private m_dcfldSpeciesFastGradeID As DataColumn
        Private m_dcfldGradeCode As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "SpecieFastGrade"
            ' BeginInit and EndInit bracket column creation, so the table treats the column setup
            ' as one initialization.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' This constructor copies only table-level settings from table, not its columns or rows,
        ''' so the column fields stay Nothing. The table must belong to a DataSet, since each
        ''' setting is compared with the DataSet's own.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Case sensitivity, locale and namespace are copied only when they differ from the
            ' DataSet's values; otherwise the new table keeps its own defaults.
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
        ''' The base constructor rebuilds the columns from the serialized data, and InitVars then
        ''' points the fields at them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldSpecieCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldSpecieCode
            End Get
        End Property

        Public ReadOnly Property fldSpeciesFastGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldSpeciesFastGradeID
            End Get
        End Property

        Public ReadOnly Property fldGradeCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldGradeCode
            End Get
        End Property

        ''' <summary>
        ''' Counts rows, not columns.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrSpecieFastGrade
            Get
                ' The index is passed to Rows, so a value outside 0 to Count-1 throws there; the
                ' cast assumes the row was created by this table.
                Return CType(Me.Rows(index), clsDrSpecieFastGrade)
            End Get
        End Property

        Public Event SpecieFastGradeRowChanging As SpecieFastGradeRowChangeEventHandler

        Public Event SpecieFastGradeRowChanged As SpecieFastGradeRowChangeEventHandler

        Public Event SpecieFastGradeRowDeleting As SpecieFastGradeRowChangeEventHandler

        Public Event SpecieFastGradeRowDeleted As SpecieFastGradeRowChangeEventHandler

        Public Overloads Sub AddSpecieFastGradeRow(ByVal row As clsDrSpecieFastGrade)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are placed by position through ItemArray, so their order must match the column
        ''' order InitClass creates: species code, fast-grade ID, grade code. For example,
        ''' AddSpecieFastGradeRow(1, 2, "A") gives a row with those three values.
        ''' </summary>
        Public Overloads Function AddSpecieFastGradeRow(ByVal fldSpecieCode As Int16, ByVal fldSpeciesFastGradeID As Int16, ByVal fldGradeCode As String) As clsDrSpecieFastGrade
            Dim rowclsDrSpecieFastGrade As clsDrSpecieFastGrade = CType(Me.NewRow, clsDrSpecieFastGrade)
            Dim columnValuesArray() As Object = New Object() {fldSpecieCode, fldSpeciesFastGradeID, fldGradeCode}
            rowclsDrSpecieFastGrade.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrSpecieFastGrade)
            Return rowclsDrSpecieFastGrade
        End Function

        ''' <summary>
        ''' Base Clone builds the copy through CreateInstance and gives it its own columns, so
        ''' InitVars must rebind the copy's fields to them; without it the column properties would
        ''' not refer to the copy's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtSpecieFastGrade = CType(MyBase.Clone, clsDtSpecieFastGrade)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets DataTable create copies as this typed class rather than as a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtSpecieFastGrade
        End Function

        ''' <summary>
        ''' Columns are found by the FieldName constants; a name not found in Columns leaves the
        ''' matching field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldSpecieCode = MyBase.Columns(FieldNamefldSpecieCode)
            Me.m_dcfldSpeciesFastGradeID = MyBase.Columns(FieldNamefldSpeciesFastGradeID)
            Me.m_dcfldGradeCode = MyBase.Columns(FieldNamefldGradeCode)
        End Sub

        ''' <summary>
        ''' All three columns are created with AllowDBNull False, so a row cannot be added while any
        ''' of them is null.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldSpecieCode = New DataColumn(FieldNamefldSpecieCode, GetType(Int16), Nothing, MappingType.Element)
            Me.m_dcfldSpecieCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSpecieCode)
            Me.m_dcfldSpeciesFastGradeID = New DataColumn(FieldNamefldSpeciesFastGradeID, GetType(Int16), Nothing, MappingType.Element)
            Me.m_dcfldSpeciesFastGradeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSpeciesFastGradeID)
            Me.m_dcfldGradeCode = New DataColumn(FieldNamefldGradeCode, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldGradeCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldGradeCode)
        End Sub

    End Class

End Class
