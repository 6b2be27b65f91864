' Reads and writes rows of the GiftCard table through ADO.NET. It has one insert, nine Update
' overloads and three select functions. The Update overloads come in three kinds: those that open
' their own connection, those that use a caller's open connection, and those that use a caller's
' connection and transaction. Each kind takes either separate values, a whole clsDrGiftCard row,
' or a list of SqlParameter objects that is turned into a SET clause. The Const column names below
' supply both the bracketed column names and the "@" parameter names, which keeps SQL text and
' parameters in step. Every method rethrows ThreadAbortException unchanged and wraps any other
' failure in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGiftCard

    ''' <summary>
    ''' Each constant is a GiftCard column name and, with "@" in front, the matching parameter name.
    ''' Rows are also indexed by these strings, so they must equal the column names of clsDrGiftCard
    ''' as well as the table's columns.
    ''' </summary>
    Public Const FieldNameGiftCardID As String = "GiftCardID"
    Public Const FieldNameCode As String = "Code"
    Public Const FieldNameCreated As String = "Created"
    ''' <summary>
    ''' Activated is the one date column the Update overloads accept as Nullable(Of DateTime). An
    ''' empty value is written as SQL NULL.
    ''' </summary>
    Public Const FieldNameActivated As String = "Activated"
    ''' <summary>
    ''' InitialValue and CurrentValue are accepted as Nullable(Of Decimal) in the value-based Update
    ''' overloads and written as NULL when empty.
    ''' </summary>
    Public Const FieldNameInitialValue As String = "InitialValue"
    Public Const FieldNameCurrentValue As String = "CurrentValue"
    Public Const FieldNameActive As String = "Active"

#Region "Insert Methods"
    ''' <summary>
    ''' Inserts every column, including GiftCardID taken from the row, so the key comes from the
    ''' caller rather than the server. The statement runs on the caller's connection and
    ''' transaction; nothing here opens, closes, commits or rolls back. The connection must already
    ''' be open and the transaction must belong to it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrGiftCard)
        ' Create the command string for the sql statement
        Dim strSql As String ' Holds the sql code for the sql statement
        ' The column list and the VALUES list name the same seven constants in the same order, so
        ' column i receives parameter i. Adding a column means extending both lists and adding a
        ' parameter.
        strSql = "INSERT INTO [GiftCard] (" & _
            "[" & FieldNameGiftCardID & "], " & _
            "[" & FieldNameCode & "], " & _
            "[" & FieldNameCreated & "], " & _
            "[" & FieldNameActivated & "], " & _
            "[" & FieldNameInitialValue & "], " & _
            "[" & FieldNameCurrentValue & "], " & _
            "[" & FieldNameActive & "]" & _
            ") VALUES (" & _
            "@" & FieldNameGiftCardID & ", " & _
            "@" & FieldNameCode & ", " & _
            "@" & FieldNameCreated & ", " & _
            "@" & FieldNameActivated & ", " & _
            "@" & FieldNameInitialValue & ", " & _
            "@" & FieldNameCurrentValue & ", " & _
            "@" & FieldNameActive & _
            ")"
        Try

            ' Passing the transaction enlists the command in it; ADO.NET refuses to run a command
            ' without it on a connection that has an active transaction.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' The command is allowed 30 seconds before it times out; every method in this file
                ' uses the same limit.
                scCommand.CommandTimeout = 30
                ' Values are copied from the row as Object, so a DBNull stored in the row reaches
                ' the server as NULL with no separate check.
                scCommand.Parameters.Add("@" & FieldNameGiftCardID, SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                scCommand.Parameters.Add("@" & FieldNameCode, SqlDbType.VarChar).Value = drRow(FieldNameCode)
                scCommand.Parameters.Add("@" & FieldNameCreated, SqlDbType.DateTime2).Value = drRow(FieldNameCreated)
                scCommand.Parameters.Add("@" & FieldNameActivated, SqlDbType.DateTime2).Value = drRow(FieldNameActivated)
                scCommand.Parameters.Add("@" & FieldNameInitialValue, SqlDbType.Decimal).Value = drRow(FieldNameInitialValue)
                scCommand.Parameters.Add("@" & FieldNameCurrentValue, SqlDbType.Decimal).Value = drRow(FieldNameCurrentValue)
                scCommand.Parameters.Add("@" & FieldNameActive, SqlDbType.Bit).Value = drRow(FieldNameActive)
                ' The affected-row count is discarded. A duplicate key or constraint violation
                ' raises a SqlException, which the handler below wraps.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not turned into an
            ' ApplicationException; bare Throw keeps the original stack trace.
            Throw
        Catch ex As Exception
            ' The server's message is appended after a fixed prefix, and the original exception is
            ' kept as InnerException for callers that need the SqlException details.
            Throw New System.ApplicationException("clsDbGiftCard.Insert: " & _
                "Error inserting record to table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Update Methods"

    ''' <summary>
    ''' Overwrites all six non-key columns of the row whose GiftCardID matches. It opens its own
    ''' connection, so the change commits on its own and is not part of any caller transaction. If
    ''' no row matches, nothing changes and no error is raised, because the row count is ignored.
    ''' </summary>
    Friend Shared Sub Update(ByVal intGiftCardID As Integer, ByVal strCode As String, ByVal dtCreated As DateTime, ByVal dtActivated As Nullable(Of DateTime), ByVal decInitialValue As Nullable(Of Decimal), ByVal decCurrentValue As Nullable(Of Decimal), ByVal blnActive As Boolean)
        ' Create the command string for the sql statement
        Dim strSql As String ' Holds the sql command for the sql statement
        ' GiftCardID appears only in the WHERE clause. These overloads can select a record by its
        ' key but can never change the key.
        strSql = "UPDATE [GiftCard] SET " & _
            "[" & FieldNameCode & "] = @" & FieldNameCode & ", " & _
            "[" & FieldNameCreated & "] = @" & FieldNameCreated & ", " & _
            "[" & FieldNameActivated & "] = @" & FieldNameActivated & ", " & _
            "[" & FieldNameInitialValue & "] = @" & FieldNameInitialValue & ", " & _
            "[" & FieldNameCurrentValue & "] = @" & FieldNameCurrentValue & ", " & _
            "[" & FieldNameActive & "] = @" & FieldNameActive & _
            " WHERE " & _
            "[" & FieldNameGiftCardID & "] = @" & FieldNameGiftCardID
        Try
            ' The Using block disposes the connection even when the command throws. The explicit
            ' Close below only runs on the success path.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@" & FieldNameGiftCardID, SqlDbType.Int).Value = intGiftCardID
                    scCommand.Parameters.Add("@" & FieldNameCode, SqlDbType.VarChar).Value = strCode
                    scCommand.Parameters.Add("@" & FieldNameCreated, SqlDbType.DateTime2).Value = dtCreated
                    ' A Nullable without a value cannot be sent as is; DBNull.Value is what
                    ' produces SQL NULL. For example, passing Nothing for dtActivated clears the
                    ' Activated column.
                    If Not dtActivated.HasValue Then
                        scCommand.Parameters.Add("@" & FieldNameActivated, SqlDbType.DateTime2).Value = DBNull.Value
                    Else
                        ' Boxing a Nullable that has a value yields the plain DateTime, so the
                        ' parameter receives an ordinary date.
                        scCommand.Parameters.Add("@" & FieldNameActivated, SqlDbType.DateTime2).Value = dtActivated
                    End If
                    ' The same null-to-DBNull rule applies to InitialValue: an empty Nullable
                    ' clears the column, and any other value is written as given.
                    If Not decInitialValue.HasValue Then
                        scCommand.Parameters.Add("@" & FieldNameInitialValue, SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@" & FieldNameInitialValue, SqlDbType.Decimal).Value = decInitialValue
                    End If
                    ' CurrentValue follows the same rule, so a card's balance can be stored as
                    ' NULL rather than zero.
                    If Not decCurrentValue.HasValue Then
                        scCommand.Parameters.Add("@" & FieldNameCurrentValue, SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@" & FieldNameCurrentValue, SqlDbType.Decimal).Value = decCurrentValue
                    End If
                    ' A Boolean maps directly to Bit (True becomes 1), so Active needs no null
                    ' handling.
                    scCommand.Parameters.Add("@" & FieldNameActive, SqlDbType.Bit).Value = blnActive
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGiftCard.Update: " & _
                "Error updating record in table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same full update as above on its own connection, but every value comes from the row. No
    ''' Nullable checks are needed, because an empty column in the row already holds DBNull.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrGiftCard)
        ' Create the command string for the sql statement
        Dim strSql As String ' Holds the sql command for the sql statement
        strSql = "UPDATE [GiftCard] SET " & _
            "[" & FieldNameCode & "] = @" & FieldNameCode & ", " & _
            "[" & FieldNameCreated & "] = @" & FieldNameCreated & ", " & _
            "[" & FieldNameActivated & "] = @" & FieldNameActivated & ", " & _
            "[" & FieldNameInitialValue & "] = @" & FieldNameInitialValue & ", " & _
            "[" & FieldNameCurrentValue & "] = @" & FieldNameCurrentValue & ", " & _
            "[" & FieldNameActive & "] = @" & FieldNameActive & _
            " WHERE " & _
            "[" & FieldNameGiftCardID & "] = @" & FieldNameGiftCardID
        Try
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The row's own GiftCardID selects the record to overwrite, so the row must
                    ' carry the key of an existing GiftCard.
                    scCommand.Parameters.Add("@" & FieldNameGiftCardID, SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                    scCommand.Parameters.Add("@" & FieldNameCode, SqlDbType.VarChar).Value = drRow(FieldNameCode)
                    scCommand.Parameters.Add("@" & FieldNameCreated, SqlDbType.DateTime2).Value = drRow(FieldNameCreated)
                    scCommand.Parameters.Add("@" & FieldNameActivated, SqlDbType.DateTime2).Value = drRow(FieldNameActivated)
                    scCommand.Parameters.Add("@" & FieldNameInitialValue, SqlDbType.Decimal).Value = drRow(FieldNameInitialValue)
                    scCommand.Parameters.Add("@" & FieldNameCurrentValue, SqlDbType.Decimal).Value = drRow(FieldNameCurrentValue)
                    scCommand.Parameters.Add("@" & FieldNameActive, SqlDbType.Bit).Value = drRow(FieldNameActive)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGiftCard.Update: " & _
                "Error updating record in table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal intGiftCardID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        ' Create the command string for the sql statement
        Dim strSql As String ' Holds the sql command for the sql statement
        ' Collects one "[Col] = @Col" fragment per parameter. With no parameters the list stays
        ' empty, the SET clause is blank, and the server rejects the statement, which surfaces as
        ' an ApplicationException.
        Dim lstSetStatements As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' A name without a leading "@" would produce SQL that cannot bind to the
                ' parameter, so it is refused early. This check is inside the Try, so its
                ' exception is wrapped again by the handler below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The name after "@" is used verbatim as the column name, so every parameter must
                ' be named exactly after a GiftCard column.
                lstSetStatements.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The key condition is always appended, so only one GiftCardID value is ever targeted,
            ' whatever columns are set.
            strSql = "UPDATE [GiftCard] SET " & String.Join(", ", lstSetStatements.ToArray) & " WHERE " & _
                "[" & FieldNameGiftCardID & "] = @" & FieldNameGiftCardID
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key parameter is added here. If the caller also passes @GiftCardID, the
                    ' command gets two parameters with that name and SQL Server rejects the
                    ' duplicate declaration.
                    scCommand.Parameters.Add("@" & FieldNameGiftCardID, SqlDbType.Int).Value = intGiftCardID
                    ' The caller's own SqlParameter objects are added, so their declared types,
                    ' sizes and values are used exactly as the caller built them.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGiftCard.Update: " & _
                "Error updating record in table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full update using a connection the caller owns and has already opened. The connection is
    ''' neither opened nor closed here. With no transaction passed, this overload cannot be used
    ''' while that connection has an active transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intGiftCardID As Integer, ByVal strCode As String, ByVal dtCreated As DateTime, ByVal dtActivated As Nullable(Of DateTime), ByVal decInitialValue As Nullable(Of Decimal), ByVal decCurrentValue As Nullable(Of Decimal), ByVal blnActive As Boolean)
        ' Create the command string for the sql statement
        Dim strSql As String ' Holds the sql command for the sql statement
        strSql = "UPDATE [GiftCard] SET " & _
            "[" & FieldNameCode & "] = @" & FieldNameCode & ", " & _
            "[" & FieldNameCreated & "] = @" & FieldNameCreated & ", " & _
            "[" & FieldNameActivated & "] = @" & FieldNameActivated & ", " & _
            "[" & FieldNameInitialValue & "] = @" & FieldNameInitialValue & ", " & _
            "[" & FieldNameCurrentValue & "] = @" & FieldNameCurrentValue & ", " & _
            "[" & FieldNameActive & "] = @" & FieldNameActive & _
            " WHERE " & _
            "[" & FieldNameGiftCardID & "] = @" & FieldNameGiftCardID
        Try
            ' The command is bound to the caller's connection only; its lifetime ends with the
            ' Using block, but the connection's does not.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@" & FieldNameGiftCardID, SqlDbType.Int).Value = intGiftCardID
                scCommand.Parameters.Add("@" & FieldNameCode, SqlDbType.VarChar).Value = strCode
                scCommand.Parameters.Add("@" & FieldNameCreated, SqlDbType.DateTime2).Value = dtCreated
                If Not dtActivated.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameActivated, SqlDbType.DateTime2).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameActivated, SqlDbType.DateTime2).Value = dtActivated
                End If
                If Not decInitialValue.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameInitialValue, SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameInitialValue, SqlDbType.Decimal).Value = decInitialValue
                End If
                If Not decCurrentValue.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameCurrentValue, SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameCurrentValue, SqlDbType.Decimal).Value = decCurrentValue
                End If
                scCommand.Parameters.Add("@" & FieldNameActive, SqlDbType.Bit).Value = blnActive
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGiftCard.Update: " & _
                "Error updating record in table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based full update on the caller's open connection. Values and the key come from the row,
    ''' and DBNull passes through as NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrGiftCard)
        ' Create the command string for the sql statement
        Dim strSql As String ' Holds the sql command for the sql statement
        strSql = "UPDATE [GiftCard] SET " & _
            "[" & FieldNameCode & "] = @" & FieldNameCode & ", " & _
            "[" & FieldNameCreated & "] = @" & FieldNameCreated & ", " & _
            "[" & FieldNameActivated & "] = @" & FieldNameActivated & ", " & _
            "[" & FieldNameInitialValue & "] = @" & FieldNameInitialValue & ", " & _
            "[" & FieldNameCurrentValue & "] = @" & FieldNameCurrentValue & ", " & _
            "[" & FieldNameActive & "] = @" & FieldNameActive & _
            " WHERE " & _
            "[" & FieldNameGiftCardID & "] = @" & FieldNameGiftCardID
        Try
            ' No transaction is attached, so the statement autocommits on the caller's connection.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@" & FieldNameGiftCardID, SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                scCommand.Parameters.Add("@" & FieldNameCode, SqlDbType.VarChar).Value = drRow(FieldNameCode)
                scCommand.Parameters.Add("@" & FieldNameCreated, SqlDbType.DateTime2).Value = drRow(FieldNameCreated)
                scCommand.Parameters.Add("@" & FieldNameActivated, SqlDbType.DateTime2).Value = drRow(FieldNameActivated)
                scCommand.Parameters.Add("@" & FieldNameInitialValue, SqlDbType.Decimal).Value = drRow(FieldNameInitialValue)
                scCommand.Parameters.Add("@" & FieldNameCurrentValue, SqlDbType.Decimal).Value = drRow(FieldNameCurrentValue)
                scCommand.Parameters.Add("@" & FieldNameActive, SqlDbType.Bit).Value = drRow(FieldNameActive)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGiftCard.Update: " & _
                "Error updating record in table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intGiftCardID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        ' Create the command string for the sql statement
        Dim strSql As String ' Holds the sql command for the sql statement
        Dim lstSetStatements As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstSetStatements.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            strSql = "UPDATE [GiftCard] SET " & String.Join(", ", lstSetStatements.ToArray) & " WHERE " & _
                "[" & FieldNameGiftCardID & "] = @" & FieldNameGiftCardID
            ' The dynamic SET clause is complete at this point; the command only adds the key
            ' parameter and the caller's parameters.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@" & FieldNameGiftCardID, SqlDbType.Int).Value = intGiftCardID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGiftCard.Update: " & _
                "Error updating record in table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full update inside the caller's transaction. The change becomes permanent only when the
    ''' caller commits, and a rollback undoes it together with the transaction's other work.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGiftCardID As Integer, ByVal strCode As String, ByVal dtCreated As DateTime, ByVal dtActivated As Nullable(Of DateTime), ByVal decInitialValue As Nullable(Of Decimal), ByVal decCurrentValue As Nullable(Of Decimal), ByVal blnActive As Boolean)
        ' Create the command string for the sql statement
        Dim strSql As String ' Holds the sql command for the sql statement
        strSql = "UPDATE [GiftCard] SET " & _
            "[" & FieldNameCode & "] = @" & FieldNameCode & ", " & _
            "[" & FieldNameCreated & "] = @" & FieldNameCreated & ", " & _
            "[" & FieldNameActivated & "] = @" & FieldNameActivated & ", " & _
            "[" & FieldNameInitialValue & "] = @" & FieldNameInitialValue & ", " & _
            "[" & FieldNameCurrentValue & "] = @" & FieldNameCurrentValue & ", " & _
            "[" & FieldNameActive & "] = @" & FieldNameActive & _
            " WHERE " & _
            "[" & FieldNameGiftCardID & "] = @" & FieldNameGiftCardID
        Try
            ' Both the connection and the transaction come from the caller, and the transaction
            ' must belong to that connection.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@" & FieldNameGiftCardID, SqlDbType.Int).Value = intGiftCardID
                scCommand.Parameters.Add("@" & FieldNameCode, SqlDbType.VarChar).Value = strCode
                scCommand.Parameters.Add("@" & FieldNameCreated, SqlDbType.DateTime2).Value = dtCreated
                If Not dtActivated.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameActivated, SqlDbType.DateTime2).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameActivated, SqlDbType.DateTime2).Value = dtActivated
                End If
                If Not decInitialValue.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameInitialValue, SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameInitialValue, SqlDbType.Decimal).Value = decInitialValue
                End If
                If Not decCurrentValue.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameCurrentValue, SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameCurrentValue, SqlDbType.Decimal).Value = decCurrentValue
                End If
                scCommand.Parameters.Add("@" & FieldNameActive, SqlDbType.Bit).Value = blnActive
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGiftCard.Update: " & _
                "Error updating record in table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based full update inside the caller's transaction. This pairs with InsertManualKeys to
    ''' write GiftCard rows as one unit of work.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrGiftCard)
        ' Create the command string for the sql statement
        Dim strSql As String ' Holds the sql command for the sql statement
        strSql = "UPDATE [GiftCard] SET " & _
            "[" & FieldNameCode & "] = @" & FieldNameCode & ", " & _
            "[" & FieldNameCreated & "] = @" & FieldNameCreated & ", " & _
            "[" & FieldNameActivated & "] = @" & FieldNameActivated & ", " & _
            "[" & FieldNameInitialValue & "] = @" & FieldNameInitialValue & ", " & _
            "[" & FieldNameCurrentValue & "] = @" & FieldNameCurrentValue & ", " & _
            "[" & FieldNameActive & "] = @" & FieldNameActive & _
            " WHERE " & _
            "[" & FieldNameGiftCardID & "] = @" & FieldNameGiftCardID
        Try
            ' Enlisting the command in stTransaction keeps this update inside the same commit or
            ' rollback as the caller's other statements.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@" & FieldNameGiftCardID, SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                scCommand.Parameters.Add("@" & FieldNameCode, SqlDbType.VarChar).Value = drRow(FieldNameCode)
                scCommand.Parameters.Add("@" & FieldNameCreated, SqlDbType.DateTime2).Value = drRow(FieldNameCreated)
                scCommand.Parameters.Add("@" & FieldNameActivated, SqlDbType.DateTime2).Value = drRow(FieldNameActivated)
                scCommand.Parameters.Add("@" & FieldNameInitialValue, SqlDbType.Decimal).Value = drRow(FieldNameInitialValue)
                scCommand.Parameters.Add("@" & FieldNameCurrentValue, SqlDbType.Decimal).Value = drRow(FieldNameCurrentValue)
                scCommand.Parameters.Add("@" & FieldNameActive, SqlDbType.Bit).Value = drRow(FieldNameActive)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGiftCard.Update: " & _
                "Error updating record in table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update inside the caller's transaction. SET pairs are built from the parameter names
    ''' as in the other ParamArray overloads, and the row is matched by intGiftCardID.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGiftCardID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        ' Create the command string for the sql statement
        Dim strSql As String ' Holds the sql command for the sql statement
        Dim lstSetStatements As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstSetStatements.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            strSql = "UPDATE [GiftCard] SET " & String.Join(", ", lstSetStatements.ToArray) & " WHERE " & _
                "[" & FieldNameGiftCardID & "] = @" & FieldNameGiftCardID
            ' The command runs inside stTransaction, so this partial change commits or rolls back
            ' together with the caller's other work.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@" & FieldNameGiftCardID, SqlDbType.Int).Value = intGiftCardID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGiftCard.Update: " & _
                "Error updating record in table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Select Methods"

    ''' <summary>
    ''' Loads every GiftCard row, with no WHERE and no ORDER BY, into a typed table and returns the
    ''' first row, or Nothing when the table is empty. Without ORDER BY, which row comes first is
    ''' decided by the server and may vary between calls.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrGiftCard
        ' Initialize return value to null (Nothing)
        Dim drRow As clsDrGiftCard = Nothing
        Dim strSql As String ' Holds the sql code for the select statement

        Try
            ' Create the command string for the select statement
            strSql = "SELECT " & _
                "[" & FieldNameGiftCardID & "], " & _
                "[" & FieldNameCode & "], " & _
                "[" & FieldNameCreated & "], " & _
                "[" & FieldNameActivated & "], " & _
                "[" & FieldNameInitialValue & "], " & _
                "[" & FieldNameCurrentValue & "], " & _
                "[" & FieldNameActive & "]" & _
                " FROM [GiftCard]"
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create the sql command object
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' Fill also opens a connection itself when needed, but the connection is
                    ' already open here and stays under this method's Using.
                    scCommand.CommandTimeout = 30
                    ' Create the data adapter (the bridge between the database and the dataset)
                    Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' Create the dataset table
                        Using dt As New clsDtGiftCard()
                            ' Fill the dataset table
                            daDataAdapter.Fill(dt)
                            ' Check if any data was returned
                            If dt.Rows.Count > 0 Then
                                ' Set the data row to be returned
                                drRow = CType(dt.Rows(0), clsDrGiftCard)
                            End If
                        End Using
                    End Using
                End Using
                ' Closing here ends the success path; errors still release the connection through
                ' End Using.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped message names GetDataRow and keeps the original exception as
            ' InnerException.
            Throw New System.ApplicationException("clsDbGiftCard.GetDataRow: " & _
                "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

        ' Return the data row (Nothing may be returned)
        Return drRow
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrGiftCard
        ' Initialize return value to null (Nothing)
        Dim drRow As clsDrGiftCard = Nothing
        Dim strSql As String ' Holds the sql code for the select statement
        Dim spParam As SqlParameter
        ' Holds one "[Col] = @Col" condition per parameter. When the list is empty, the WHERE
        ' clause is skipped entirely.
        Dim lstWhereStatements As New List(Of String)

        Try
            ' Create the command string for the select statement
            strSql = "SELECT " & _
                "[" & FieldNameGiftCardID & "], " & _
                "[" & FieldNameCode & "], " & _
                "[" & FieldNameCreated & "], " & _
                "[" & FieldNameActivated & "], " & _
                "[" & FieldNameInitialValue & "], " & _
                "[" & FieldNameCurrentValue & "], " & _
                "[" & FieldNameActive & "]" & _
                " FROM [GiftCard]"
            ' Add any parameters used as search criteria
            For Each spParam In aspParams
                ' Names must start with "@" because the same name serves both as the SQL
                ' placeholder and, once the "@" is stripped, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name, where the Update overloads use
                ' TrimStart. A parameter whose Value is DBNull produces "= NULL", which matches no
                ' row under default ANSI NULL rules, so Nothing is returned.
                lstWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Check for any used as search criteria
            If lstWhereStatements.Count > 0 Then
                ' The conditions are joined with AND, so a row must satisfy every parameter to be
                ' returned.
                strSql &= " WHERE " & Strings.Join(lstWhereStatements.ToArray, " AND ")
            End If
            ' The query runs on a fresh connection, so it does not see uncommitted changes from
            ' another connection's open transaction under the default isolation level.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create the sql command object
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Add the parameters used as search criteria (if any)
                    scCommand.Parameters.AddRange(aspParams)
                    ' Create the data adapter (the bridge between the database and the dataset)
                    Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' Create the dataset table
                        Using dt As New clsDtGiftCard()
                            ' Fill the dataset table
                            daDataAdapter.Fill(dt)
                            ' Check if any data was returned
                            If dt.Rows.Count > 0 Then
                                ' Set the data row to be returned
                                drRow = CType(dt.Rows(0), clsDrGiftCard)
                            End If
                        End Using
                    End Using
                End Using
                ' As in the other select functions, the returned row belongs to the filled typed
                ' table and is available after the Using blocks end.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGiftCard.GetDataRow: " & _
                "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

        ' Return the data row (Nothing may be returned)
        Return drRow
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrGiftCard
        ' Initialize return value to null (Nothing)
        Dim drRow As clsDrGiftCard = Nothing
        Dim strSql As String ' Holds the sql code for the select statement
        Dim spParam As SqlParameter
        ' Each entry is a LIKE or "=" condition depending on the parameter's value type; entries
        ' are joined with AND below.
        Dim lstWhereStatements As New List(Of String)

        Try
            ' Create the command string for the select statement
            strSql = "SELECT " & _
                "[" & FieldNameGiftCardID & "], " & _
                "[" & FieldNameCode & "], " & _
                "[" & FieldNameCreated & "], " & _
                "[" & FieldNameActivated & "], " & _
                "[" & FieldNameInitialValue & "], " & _
                "[" & FieldNameCurrentValue & "], " & _
                "[" & FieldNameActive & "]" & _
                " FROM [GiftCard]"
            ' Add any parameters used as search criteria
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at Value, not at the declared SqlDbType. A VarChar parameter
                ' holding DBNull therefore falls through to "=", and a string with no wildcard
                ' behaves as an exact match.
                If TypeOf spParam.Value Is String Then
                    lstWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Check for any used as search criteria
            If lstWhereStatements.Count > 0 Then
                ' As in GetDataRow, the conditions are combined with AND, so every LIKE and
                ' equality test must hold for a row to be returned.
                strSql &= " WHERE " & Strings.Join(lstWhereStatements.ToArray, " AND ")
            End If
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create the sql command object
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Add the parameters used as search criteria (if any)
                    scCommand.Parameters.AddRange(aspParams)
                    ' Create the data adapter (the bridge between the database and the dataset)
                    Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' Create the dataset table
                        Using dt As New clsDtGiftCard()
                            ' Fill the dataset table
                            daDataAdapter.Fill(dt)
                            ' Check if any data was returned
                            If dt.Rows.Count > 0 Then
                                ' Set the data row to be returned
                                drRow = CType(dt.Rows(0), clsDrGiftCard)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message prefix names GetDataRow for this function too, so LIKE lookups and exact
            ' lookups report errors in the same form.
            Throw New System.ApplicationException("clsDbGiftCard.GetDataRow: " & _
                "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

        ' Return the data row (Nothing may be returned)
        Return drRow
    End Function

#End Region

End Class
