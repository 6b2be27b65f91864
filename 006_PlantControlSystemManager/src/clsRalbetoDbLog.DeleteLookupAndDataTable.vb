' Deletes rows from the SQL Server Log table, filters in-memory typed Log tables, builds typed
' SqlParameters for each Log column, and defines the strongly typed DataTable that holds those
' rows. A Param factory names each parameter after its column with a leading @, and that name
' minus the @ becomes the column name in two places: the SQL WHERE clause built by the
' parameter-array Delete overloads and the DataTable.Select filter built by the two Lookup
' functions. Each Delete shape comes in three connection forms: one opens and closes its own
' connection, one uses an open connection the caller owns, and one also runs inside the caller's
' transaction. Every error except ThreadAbortException is rethrown as an ApplicationException that
' names the method and the table, with the original error as InnerException. The typed table
' creates its five non-null columns in InitClass, and InitVars binds the column fields again by
' name after Clone or deserialization.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Linq

Partial Friend NotInheritable Class clsRalbetoDbLog
#Region "Partial Public Module"

    ''' <summary>Deletes one or more rows from the table (pk)</summary>
    ''' <param name="lngfldLogID">Primary key field: fldLogID</param>
    Friend Shared Sub Delete(ByVal lngfldLogID As Long)
        ' The Try encloses opening the connection as well as running the command, so login and
        ' network errors are wrapped the same way as SQL errors.
        Try
            ' Create query
            Dim strQuery As String
            ' The key goes in as a parameter rather than as text in the SQL. No matching row is
            ' not an error, because the affected-row count from ExecuteNonQuery is discarded.
            strQuery = "DELETE FROM [Log] WHERE [fldLogID] = @fldLogID"

            ' This overload owns its connection, and Using disposes it even when the command
            ' throws.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strQuery, scConnection)
                    ' A command that runs past 15 seconds raises a SqlException, which the catch
                    ' below wraps like any other failure.
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Long argument, which gives BigInt,
                    ' the same type ParamfldLogID sets explicitly.
                    scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    scCommand.ExecuteNonQuery()
                    ' Close connection when done
                End Using

                ' Disposal at End Using would also close the connection, so this explicit Close
                ' only makes the order visible.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do nothing-- this is a normal exception
            Throw
        Catch ex As Exception
            ' The catch adds the method and table to the message and keeps ex as InnerException.
            ' ThreadAbortException is rethrown untouched by the earlier catch so that a thread
            ' abort is not disguised as a data error.
            Throw New ApplicationException("clsRalbetoDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Deletes one or more rows from the table</summary>
    ''' <param name="aspParams">An array of parameters to identify the rows to delete</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create the WHERE statement based on the parameters
            Dim astrWhere As New List(Of String)()
            ' The statement starts with no WHERE clause. If the caller passes no parameters it
            ' stays that way and runs against every row of Log.
            Dim strQuery As String = "DELETE FROM [Log]"
            Dim sp As SqlParameter
            ' Build WHERE clause
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before the parameter names are checked, so a bad name
                ' throws with the connection open and Using then closes it.
                scConnection.Open()

                For Each sp In aspParams
                    ' Each name must start with @ because the name is used twice: as the column
                    ' name once the @ is trimmed, and as the placeholder. For example,
                    ' "@fldLogTypeID" becomes "[fldLogTypeID] = @fldLogTypeID".
                    If Not sp.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                    Else
                        ' Trim removes @ from both ends of the name, so the text inside the
                        ' brackets is the parameter name without its @ markers.
                        astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                    End If
                Next sp
                ' Append to query string
                If astrWhere.Count > 0 Then
                    ' The conditions are joined with AND. Passing ParamfldLogTypeID and
                    ' ParamEmployeeID gives "DELETE FROM [Log] WHERE [fldLogTypeID] =
                    ' @fldLogTypeID AND [EmployeeID] = @EmployeeID".
                    strQuery = strQuery & " WHERE " & Join(astrWhere.ToArray(), " AND ")
                End If
                ' Execute query
                Using scCommand As New SqlCommand(strQuery, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The caller's SqlParameter objects themselves are added to the command. If
                    ' one already belongs to another command's collection, AddRange throws and the
                    ' catch wraps the error.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                    ' Close connection when done
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do nothing-- this is a normal exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Deletes one or more rows from the table (pk)</summary>
    ''' <param name="scConnection">An existing SqlConnection to the database.</param>
    ''' <param name="lngfldLogID">Primary key field: fldLogID</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldLogID As Long)
        ' The caller must pass an open connection. It is neither opened nor closed here, so
        ' ownership stays with the caller.
        Try
            ' Create query
            Dim strQuery As String
            strQuery = "DELETE FROM [Log] WHERE [fldLogID] = @fldLogID"

            ' The command has no transaction. If the connection has a local transaction pending,
            ' ExecuteNonQuery throws, and the overload that takes stTransaction is the one to use.
            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                ' The affected-row count is discarded, so deleting zero rows looks the same as
                ' deleting one.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do nothing-- this is a normal exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Deletes one or more rows from the table</summary>
    ''' <param name="scConnection">An existing SqlConnection to the database.</param>
    ''' <param name="aspParams">An array of parameters to identify the rows to delete</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create the WHERE statement based on the parameters
            Dim astrWhere As New List(Of String)()
            ' As in the self-connecting overload, no parameters leaves the statement with no WHERE
            ' clause.
            Dim strQuery As String = "DELETE FROM [Log]"
            Dim sp As SqlParameter

            ' Build WHERE clause
            For Each sp In aspParams
                ' Names are checked here before any database work, so a bad name leaves the
                ' caller's connection untouched.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next sp
            ' Append to query string
            If astrWhere.Count > 0 Then
                ' The clause is built by the same rule as the self-connecting overload, so one
                ' parameter list gives the same SQL through any overload.
                strQuery = strQuery & " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If
            ' Execute query
            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 15
                ' The SQL placeholders come from these same parameter names, so every placeholder
                ' in the WHERE clause has a matching parameter.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do nothing-- this is a normal exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Deletes one or more rows from the table (pk)</summary>
    ''' <param name="scConnection">An existing SqlConnection to the database.</param>
    ''' <param name="stTransaction">An existing SqlTransaction to the database.</param>
    ''' <param name="lngfldLogID">Primary key field: fldLogID</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long)
        Try
            ' Create query
            Dim strQuery As String
            ' The SQL is the same as the key-based overloads above. Only the connection and
            ' transaction handling differs.
            strQuery = "DELETE FROM [Log] WHERE [fldLogID] = @fldLogID"

            ' Passing stTransaction to the command makes the delete commit or roll back with the
            ' caller's work. The transaction must belong to scConnection, or execution throws.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do nothing-- this is a normal exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Deletes one or more rows from the table</summary>
    ''' <param name="scConnection">An existing SqlConnection to the database.</param>
    ''' <param name="stTransaction">An existing SqlTransaction to the database.</param>
    ''' <param name="aspParams">An array of parameters to identify the rows to delete</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create the WHERE statement based on the parameters
            Dim astrWhere As New List(Of String)()
            Dim strQuery As String = "DELETE FROM [Log]"
            Dim sp As SqlParameter

            ' Build WHERE clause
            For Each sp In aspParams
                ' The @ rule and the WHERE construction are the same as the non-transaction
                ' overloads.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next sp
            ' Append to query string
            If astrWhere.Count > 0 Then
                ' With no parameters the delete still runs against the whole table, inside the
                ' caller's transaction.
                strQuery = strQuery & " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If
            ' Execute query
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The parameters go into the command only after the clause is built, so a
                ' validation failure above leaves the caller's parameter objects unattached.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do nothing-- this is a normal exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Delete: Error deleting data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Finds the first row in a table that matches the parameters</summary>
    ''' <param name="dtTable">The table to search</param>
    ''' <param name="aspParams">An array of parameters to identify the row</param>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtLog, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrLog
        ' Each parameter becomes a DataColumn expression term rather than a SQL placeholder,
        ' because DataTable.Select cannot bind parameters. Values are written into the filter text
        ' instead.
        Dim astrWhere As New List(Of String)()
        Try
            Dim sp As SqlParameter
            Dim adrRows() As clsRalbetoDrLog

            ' Build filter expression
            For Each sp In aspParams
                ' The @ is still required even though no SQL is run. Substring(1) below strips
                ' exactly one leading character to get the column name.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The order of the type tests matters. Strings come first, so a numeric string
                ' such as "42" is quoted rather than reaching IsNumeric. Embedded quotes are
                ' doubled, so O'Neil becomes 'O''Neil'.
                If TypeOf sp.Value Is String Then
                    astrWhere.Add(sp.ParameterName.Substring(1) & " = '" & CStr(sp.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sp.Value Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the expression parser reads as
                    ' a Boolean literal.
                    astrWhere.Add(sp.ParameterName.Substring(1) & " = " & CStr(CBool(sp.Value)))
                ElseIf TypeOf sp.Value Is DateTime Then
                    ' Dates go between # delimiters in month/day/year order with seven
                    ' fractional-second digits. The invariant format provider keeps the date and
                    ' time separators the same on every machine culture.
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))
                ElseIf IsNumeric(sp.Value) Then
                    ' IsNumeric is tested after Boolean and DateTime. The invariant number format
                    ' keeps '.' as the decimal point, which the expression parser expects,
                    ' whatever the thread culture.
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, sp.ParameterName.Substring(1) & " = {0}", sp.Value))
                ElseIf TypeOf sp.Value Is Guid Then
                    ' A Guid is compared as its quoted string form.
                    astrWhere.Add(sp.ParameterName.Substring(1) & " = '" & sp.Value.ToString() & "'")
                Else
                    ' Any other type throws, including DBNull. A parameter whose Value is Nothing
                    ' fails every test above, and GetType then throws a NullReferenceException,
                    ' which the catch wraps.
                    Throw New ApplicationException("Cannot select by data type '" & sp.Value.GetType().ToString() & "' on field [" & sp.ParameterName.Substring(1) & "]")
                End If
            Next sp
            ' Filter table
            adrRows = CType(dtTable.Select(String.Join(" AND ", astrWhere.ToArray())), clsRalbetoDrLog())
            ' No match gives Nothing rather than an error, so callers must test the result.
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            End If
            ' Only the first row Select returned is given back. Any further matches are ignored.
            Return adrRows(0)
        Catch ex As Threading.ThreadAbortException
            ' Do nothing-- this is a normal exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.LookupDataRowFromTable: Error filtering data in table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Copies all rows in a table that match the parameters into a new table</summary>
    ''' <param name="dtTable">The table to search</param>
    ''' <param name="aspParams">An array of parameters to identify the rows</param>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtLog, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtLog
        ' These steps are the same as LookupDataRowFromTable, except that every match is kept and
        ' the result is never Nothing.
        Dim astrWhere As New List(Of String)()
        Dim sp As SqlParameter
        Dim adrRows() As clsRalbetoDrLog
        Dim drRow As clsRalbetoDrLog
        Dim dtResult As clsRalbetoDtLog
        Try
            ' The result is built by the public constructor, so it has the same five columns as
            ' any new Log table.
            dtResult = New clsRalbetoDtLog()
            ' Build filter expression
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    astrWhere.Add(sp.ParameterName.Substring(1) & " = '" & CStr(sp.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sp.Value Is Boolean Then
                    astrWhere.Add(sp.ParameterName.Substring(1) & " = " & CStr(CBool(sp.Value)))
                ElseIf TypeOf sp.Value Is DateTime Then
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))
                ElseIf IsNumeric(sp.Value) Then
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, sp.ParameterName.Substring(1) & " = {0}", sp.Value))
                ElseIf TypeOf sp.Value Is Guid Then
                    astrWhere.Add(sp.ParameterName.Substring(1) & " = '" & sp.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & sp.Value.GetType().ToString() & "' on field [" & sp.ParameterName.Substring(1) & "]")
                End If
            Next sp
            ' Filter table and copy matching rows
            adrRows = CType(dtTable.Select(String.Join(" AND ", astrWhere.ToArray())), clsRalbetoDrLog())
            If adrRows IsNot Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies each row's values and row state into dtResult. The source
                    ' rows stay in dtTable, and later edits to either table do not affect the
                    ' other.
                    dtResult.ImportRow(drRow)
                Next drRow
            End If
        Catch ex As Threading.ThreadAbortException
            ' Do nothing-- this is a normal exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.LookupDataTableFromTable: Error filtering data in table ""Log"": " & ex.Message, ex)
        End Try
        ' The return comes after the Try, so a search with no matches returns an empty table.
        Return dtResult
    End Function

    ''' <summary>Creates a parameter for field fldLogID</summary>
    Friend Shared Function ParamfldLogID(ByVal lngfldLogID As Long) As SqlParameter
        ' Each Param factory sets the SqlDbType explicitly. The name without its @ must equal the
        ' column name, because both Delete and the Lookup functions use it that way.
        Return New SqlParameter() With {.ParameterName = "@fldLogID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldLogID}
    End Function

    ''' <summary>Creates a parameter for field fldLogDateTime</summary>
    Friend Shared Function ParamfldLogDateTime(ByVal dtfldLogDateTime As DateTime) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLogDateTime", .SqlDbType = SqlDbType.DateTime, .Value = dtfldLogDateTime}
    End Function

    ''' <summary>Creates a parameter for field fldLogTypeID</summary>
    Friend Shared Function ParamfldLogTypeID(ByVal intfldLogTypeID As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLogTypeID", .SqlDbType = SqlDbType.Int, .Value = intfldLogTypeID}
    End Function

    ''' <summary>Creates a parameter for field fldLogDescription</summary>
    Friend Shared Function ParamfldLogDescription(ByVal strfldLogDescription As String) As SqlParameter
        ' No Size is set, so the parameter takes its length from the value it carries.
        Return New SqlParameter() With {.ParameterName = "@fldLogDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldLogDescription}
    End Function

    ''' <summary>Creates a LIKE parameter for field fldLogDescription</summary>
    Friend Shared Function LikeParamfldLogDescription(ByVal strfldLogDescription As String) As SqlParameter
        ' The text is wrapped in % and each % in it is escaped as [%], so "50%" becomes "%50[%]%".
        ' _ and [ are escaped the same way, and a Nothing argument throws on Replace.
        Return New SqlParameter() With {.ParameterName = "@fldLogDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldLogDescription) & "%"}
    End Function

    ''' <summary>Creates a parameter for field EmployeeID</summary>
    Friend Shared Function ParamEmployeeID(ByVal intEmployeeID As Integer) As SqlParameter
        ' EmployeeID has no fld prefix, so its parameter name and column name are "@EmployeeID"
        ' and "EmployeeID".
        Return New SqlParameter() With {.ParameterName = "@EmployeeID", .SqlDbType = SqlDbType.Int, .Value = intEmployeeID}
    End Function

#End Region ' Partial Public Module
#Region "Typed Dataset Definitions"

    ''' <summary>Represents the strongly named DataTable class.</summary>
    <Serializable()> _
    Partial Friend Class clsRalbetoDtLog
        Inherits TypedTableBase(Of clsRalbetoDrLog)
        ''' <summary>
        ''' These column fields are set by InitClass for a new table or by InitVars after Clone or
        ''' deserialization. The constructor that copies another table sets neither, so the Column
        ''' properties return Nothing there.
        ''' </summary>
        Private m_dcfldLogID As DataColumn
        Private m_dcfldLogDateTime As DataColumn
        Private m_dcfldLogTypeID As DataColumn
        Private m_dcfldLogDescription As DataColumn
        Private m_dcEmployeeID As DataColumn

        ''' <summary>
        ''' InitClass runs between BeginInit and EndInit, so the column definitions are applied as
        ''' one initialization block.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            TableName = "Log"
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' This copies only table settings, never columns. It reads table.DataSet, so the source
        ''' table must belong to a DataSet, or a NullReferenceException is thrown.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            TableName = table.TableName
            ' A setting is copied only when the source table differs from its DataSet, so a value
            ' the table inherits from its DataSet is not fixed onto this table.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' points the fields at them.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property fldLogIDColumn() As DataColumn
            Get
                Return m_dcfldLogID
            End Get
        End Property

        Public ReadOnly Property fldLogDateTimeColumn() As DataColumn
            Get
                Return m_dcfldLogDateTime
            End Get
        End Property

        Public ReadOnly Property fldLogTypeIDColumn() As DataColumn
            Get
                Return m_dcfldLogTypeID
            End Get
        End Property

        Public ReadOnly Property fldLogDescriptionColumn() As DataColumn
            Get
                Return m_dcfldLogDescription
            End Get
        End Property

        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return m_dcEmployeeID
            End Get
        End Property

        ''' <summary>
        ''' This gives the same number as Rows.Count and counts rows of every state, deleted ones
        ''' included.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The row comes from Rows(index), so an index outside 0 to Count - 1 throws from the Rows
        ''' collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrLog
            Get
                Return CType(Rows(index), clsRalbetoDrLog)
            End Get
        End Property

        ''' <summary>
        ''' These events are raised by the OnRow overrides below, with arguments that carry the
        ''' typed row.
        ''' </summary>
        Public Event LogRowChanging As LogRowChangeEventHandler

        Public Event LogRowChanged As LogRowChangeEventHandler

        Public Event LogRowDeleting As LogRowChangeEventHandler

        Public Event LogRowDeleted As LogRowChangeEventHandler

        Public Overloads Sub AddLogRow(ByVal row As clsRalbetoDrLog)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The ItemArray order must match the column order in InitClass: ID, date and time, type
        ''' ID, description, then employee ID.
        ''' </summary>
        Public Overloads Function AddLogRow(ByVal fldLogID As Long, ByVal fldLogDateTime As DateTime, ByVal fldLogTypeID As Integer, ByVal fldLogDescription As String, ByVal EmployeeID As Integer) As clsRalbetoDrLog
            Dim rowclsRalbetoDrLog As clsRalbetoDrLog = CType(NewRow(), clsRalbetoDrLog)
            rowclsRalbetoDrLog.ItemArray = New Object() {fldLogID, fldLogDateTime, fldLogTypeID, fldLogDescription, EmployeeID}
            ' Rows.Add applies the column rules, so a row that breaks a non-null column is
            ' rejected there.
            Rows.Add(rowclsRalbetoDrLog)
            Return rowclsRalbetoDrLog
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new table made by CreateInstance. InitVars then
        ''' binds the new columns, or the column properties of the clone would return Nothing.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtLog = CType(MyBase.Clone(), clsRalbetoDtLog)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base class calls this when it needs a new empty table, such as in Clone, so the copy
        ''' is this typed table rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtLog()
        End Function

        Friend Sub InitVars()
            ' Columns are found by the same FieldName constants that InitClass used, so those
            ' names must stay the same in both places.
            m_dcfldLogID = Columns(FieldNamefldLogID)
            m_dcfldLogDateTime = Columns(FieldNamefldLogDateTime)
            m_dcfldLogTypeID = Columns(FieldNamefldLogTypeID)
            m_dcfldLogDescription = Columns(FieldNamefldLogDescription)
            m_dcEmployeeID = Columns(FieldNameEmployeeID)
        End Sub

        Private Sub InitClass()
            ' Every column is declared with AllowDBNull = False, so a row needs all five values
            ' before it can be added.
            m_dcfldLogID = New DataColumn(FieldNamefldLogID, GetType(Long), Nothing, System.Data.MappingType.Element)
            m_dcfldLogID.AllowDBNull = False
            Columns.Add(m_dcfldLogID)
            m_dcfldLogDateTime = New DataColumn(FieldNamefldLogDateTime, GetType(DateTime), Nothing, System.Data.MappingType.Element)
            m_dcfldLogDateTime.AllowDBNull = False
            Columns.Add(m_dcfldLogDateTime)
            m_dcfldLogTypeID = New DataColumn(FieldNamefldLogTypeID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldLogTypeID.AllowDBNull = False
            Columns.Add(m_dcfldLogTypeID)
            m_dcfldLogDescription = New DataColumn(FieldNamefldLogDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldLogDescription.AllowDBNull = False
            Columns.Add(m_dcfldLogDescription)
            m_dcEmployeeID = New DataColumn(FieldNameEmployeeID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcEmployeeID.AllowDBNull = False
            Columns.Add(m_dcEmployeeID)
        End Sub

        Public Function NewLogRow() As clsRalbetoDrLog
            Return CType(NewRow(), clsRalbetoDrLog)
        End Function

        ''' <summary>
        ''' This makes NewRow return clsRalbetoDrLog, which the casts in NewLogRow and AddLogRow depend
        ''' on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' A clsRalbetoDrLog is built from the DataRowBuilder that the base table supplies.
            Return New clsRalbetoDrLog(builder)
        End Function

        ''' <summary>
        ''' Select builds its row arrays from this type, which lets the Lookup functions cast the
        ''' Select result to a clsRalbetoDrLog array.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(clsRalbetoDrLog)
        End Function

        ''' <summary>
        ''' The base handler runs first. The typed event is raised only when a handler is attached,
        ''' which LogRowChangedEvent shows.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (LogRowChangedEvent IsNot Nothing) Then
                RaiseEvent LogRowChanged(Me, New clsRalbetoDtLogRowChangeEventArgs(CType(e.Row, clsRalbetoDrLog), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' This is raised before the change is applied, so an exception thrown by a handler stops
        ''' the row change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (LogRowChangingEvent IsNot Nothing) Then
                RaiseEvent LogRowChanging(Me, New clsRalbetoDtLogRowChangeEventArgs(CType(e.Row, clsRalbetoDrLog), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Arguments are built here in the same way as in the two overrides above.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (LogRowDeletedEvent IsNot Nothing) Then
                RaiseEvent LogRowDeleted(Me, New clsRalbetoDtLogRowChangeEventArgs(CType(e.Row, clsRalbetoDrLog), e.Action))
            End If
        End Sub

    End Class
#End Region 'Typed Dataset Definitions
End Class
