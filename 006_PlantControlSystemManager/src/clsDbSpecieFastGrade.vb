' Inserts and updates rows of the SQL Server table SpecieFastGrade, which are keyed by the pair
' fldSpecieCode and fldSpeciesFastGradeID, and reads one row back as a typed clsDrSpecieFastGrade.
' Each write comes in three forms. One opens and closes its own connection from
' Connection.PcsConnectionString. One runs on a connection the caller supplies and manages. One
' also enlists the command in the caller's SqlTransaction. Values arrive as typed arguments, as
' columns of a clsDrSpecieFastGrade read by name, or, for updates, as caller-built SqlParameters.
' Every failure except a thread abort is rethrown as an ApplicationException that carries the
' method name, the table and the original exception.
Partial Friend NotInheritable Class clsDbSpecieFastGrade

#Region " Fields "

    ''' <summary>
    ''' Table name placed inside square brackets in every statement below, so a name with spaces or
    ''' reserved words would still parse.
    ''' </summary>
    Public Const TableName As String = "SpecieFastGrade"

    ''' <summary>
    ''' Each column name serves twice: bracketed as a column in the SQL text, and prefixed with "@"
    ''' as a parameter name. The VALUES and WHERE clauses spell those parameter names out literally,
    ''' so renaming a constant also means editing those literals.
    ''' </summary>
    Public Const FieldNamefldSpecieCode As String = "fldSpecieCode"
    ''' <summary>
    ''' SmallInt matches the Short arguments, so species codes are limited to -32768 through 32767.
    ''' </summary>
    Public Const FieldTypefldSpecieCode As SqlDbType = SqlDbType.SmallInt

    ''' <summary>
    ''' Second half of the key pair that the update methods use in their WHERE clauses.
    ''' </summary>
    Public Const FieldNamefldSpeciesFastGradeID As String = "fldSpeciesFastGradeID"
    Public Const FieldTypefldSpeciesFastGradeID As SqlDbType = SqlDbType.SmallInt

    ''' <summary>
    ''' The only non-key column, and the one column the fixed-shape Update overloads change.
    ''' </summary>
    Public Const FieldNamefldGradeCode As String = "fldGradeCode"
    ''' <summary>
    ''' No size is given where this type is used, so SqlClient sizes the parameter from the string
    ''' it is handed.
    ''' </summary>
    Public Const FieldTypefldGradeCode As SqlDbType = SqlDbType.VarChar


#End Region

#Region " Constructors/Destructors "

    ''' <summary>
    ''' All data access goes through Shared members; an instance holds no state.
    ''' </summary>
    Public Sub New()
        ' Nothing to construct
    End Sub

#End Region

#Region " Methods "

#Region " Insert "

    ''' <summary>
    ''' Builds one row from typed arguments on a connection it opens and closes itself, so each call
    ''' stands alone and cannot join a caller's transaction.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short, ByVal strfldGradeCode As String)
        ' Column list and placeholders are kept in the same order; the parameters below are bound
        ' by name, so their Add order does not matter.
        Dim strSQL As String = "INSERT INTO [" & clsDbSpecieFastGrade.TableName & "] " & _
                    "([" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "]) " & _
            "VALUES (@fldSpecieCode, @fldSpeciesFastGradeID, @fldGradeCode)"

        Try
            ' The Using blocks dispose the command and the connection even when ExecuteNonQuery
            ' throws, so a failed insert leaves no open connection behind.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlConn)
                    ' Thirty seconds; a statement still running after that raises a SqlException,
                    ' which the catch below wraps.
                    sqlCmd.CommandTimeout = 30

                    ' Parameter names are built as "@" plus the column constant, which yields
                    ' exactly the literal placeholders in the VALUES clause.
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = shtfldSpecieCode
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = shtfldSpeciesFastGradeID
                    ' A Nothing string here is sent as a parameter with no value rather than as
                    ' SQL NULL, and the server rejects it; callers wanting NULL must use the
                    ' row-based overload with DBNull.
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = strfldGradeCode

                    ' The affected-row count is discarded. A duplicate key or a constraint
                    ' violation surfaces only as an exception.
                    sqlCmd.ExecuteNonQuery()
                End Using

                ' Closing explicitly returns the connection to the pool before End Using; Dispose
                ' would also close it.
                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so it is not disguised as an
            ' ApplicationException.
            Throw

        Catch ex As Exception
            ' Wrapping keeps the SqlException as InnerException, so callers can still inspect
            ' server error numbers through it.
            Throw New ApplicationException("clsDbSpecieFastGrade.Insert: " & _
                                "Error inserting record to table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

    ' Used to manually insert primary key values (not identity or computed values)
    Friend Overloads Shared Sub InsertManualKeys(ByVal drRow As clsDrSpecieFastGrade)
        ' Same INSERT as the typed overload, but each value is read from the row by its
        ' column-name constant. The row's stored values, including DBNull for nulls, are passed
        ' straight to the parameters, and that includes the key columns.
        Dim strSQL As String = "INSERT INTO [" & clsDbSpecieFastGrade.TableName & "] " & _
                    "([" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "]) " & _
            "VALUES (@fldSpecieCode, @fldSpeciesFastGradeID, @fldGradeCode)"

        Try
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    ' Indexing the row by the column-name constant ties this call to the typed row
                    ' having columns with exactly these names; a missing column throws before
                    ' anything is sent.
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpecieCode)
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID)
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldGradeCode)

                    sqlCmd.ExecuteNonQuery()
                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Insert: " & _
                                "Error inserting record to table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region " Insert (w/ Connection) "

    ''' <summary>
    ''' The caller owns scConnection: it must already be open, and this method neither opens, closes
    ''' nor disposes it. Several inserts can therefore share one connection.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short, ByVal strfldGradeCode As String)
        Dim strSQL As String = "INSERT INTO [" & clsDbSpecieFastGrade.TableName & "] " & _
                    "([" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "]) " & _
            "VALUES (@fldSpecieCode, @fldSpeciesFastGradeID, @fldGradeCode)"

        Try
            ' Only the command is disposed here; the connection stays open for the caller's next
            ' statement.
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = shtfldSpecieCode
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = shtfldSpeciesFastGradeID
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = strfldGradeCode

                ' If the caller's connection has a pending local transaction, SqlClient refuses to
                ' run a command that has no transaction assigned; use the transaction overload in
                ' that case.
                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Insert: " & _
                                "Error inserting record to table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

    ' Used to manually insert primary key values (not identity or computed values)
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal drRow As clsDrSpecieFastGrade)
        ' Row-driven insert on the caller's open connection, combining the manual-key column
        ' reading with caller-managed connection lifetime.
        Dim strSQL As String = "INSERT INTO [" & clsDbSpecieFastGrade.TableName & "] " & _
                    "([" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "]) " & _
            "VALUES (@fldSpecieCode, @fldSpeciesFastGradeID, @fldGradeCode)"

        Try
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpecieCode)
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID)
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldGradeCode)

                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Insert: " & _
                                    "Error inserting record to table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region " Insert (w/ Connection & Transaction) "

    ''' <summary>
    ''' Runs inside the caller's transaction, so the row becomes permanent only when the caller
    ''' commits and disappears on rollback. The transaction must belong to scConnection.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short, ByVal strfldGradeCode As String)
        Dim strSQL As String = "INSERT INTO [" & clsDbSpecieFastGrade.TableName & "] " & _
                    "([" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "]) " & _
            "VALUES (@fldSpecieCode, @fldSpeciesFastGradeID, @fldGradeCode)"

        Try
            ' Passing the transaction to the command constructor enlists the statement. An
            ' exception here leaves the transaction for the caller to roll back; nothing is rolled
            ' back in this method.
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = shtfldSpecieCode
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = shtfldSpeciesFastGradeID
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = strfldGradeCode

                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Insert: " & _
                                "Error inserting record to table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

    ' Used to manually insert primary key values (not identity or computed values)
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrSpecieFastGrade)
        ' Transactional form of the row-driven insert; commit and rollback remain with the caller.
        Dim strSQL As String = "INSERT INTO [" & clsDbSpecieFastGrade.TableName & "] " & _
                    "([" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "], " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "]) " & _
            "VALUES (@fldSpecieCode, @fldSpeciesFastGradeID, @fldGradeCode)"

        Try
            ' Same enlistment as the typed transactional insert, so this insert and the caller's
            ' other statements commit or roll back together.
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpecieCode)
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID)
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldGradeCode)

                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Insert: " & _
                                "Error inserting record to table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region " Update "

    ''' <summary>
    ''' Updates fldGradeCode only; the two key arguments select the row. With species code 3 and
    ''' grade ID 7, the statement changes every row where fldSpecieCode = 3 and
    ''' fldSpeciesFastGradeID = 7.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short, ByVal strfldGradeCode As String)
        ' The key columns appear only in WHERE, so this overload cannot move a row to a different
        ' key pair.
        Dim strSQL As String = "UPDATE [" & clsDbSpecieFastGrade.TableName & "] SET " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "] = @fldGradeCode " & _
                    "WHERE [" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "] = @fldSpecieCode " & _
                    "AND [" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "] = @fldSpeciesFastGradeID"

        Try
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = shtfldSpecieCode
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = shtfldSpeciesFastGradeID
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = strfldGradeCode

                    ' If no row matches the key pair, zero rows are affected and the call still
                    ' returns normally; the count is not checked.
                    sqlCmd.ExecuteNonQuery()
                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Update: " & _
                                "Error updating record in table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Takes the key pair and the new grade code from the row's current values. A row whose key
    ''' columns were edited therefore targets the new key, not the one it was loaded with.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal drRow As clsDrSpecieFastGrade)
        Dim strSQL As String = "UPDATE [" & clsDbSpecieFastGrade.TableName & "] SET " & _
                "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "] = @fldGradeCode " & _
                "WHERE [" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "] = @fldSpecieCode " & _
                "AND [" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "] = @fldSpeciesFastGradeID"

        Try

            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    ' The key values come from the same row as the new grade code, so all three
                    ' must be set before the call.
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpecieCode)
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID)
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldGradeCode)

                    sqlCmd.ExecuteNonQuery()
                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Update: " & _
                                "Error updating record in table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Builds the SET list from caller-supplied parameters, so any subset of non-key columns can be
    ''' updated without a fixed-shape statement. Each parameter's name, minus the "@", must be a
    ''' real column name in the table.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim lstSqlFragments As New List(Of String)

        Try

            ' With an empty aspParams the loop adds nothing, SET is followed directly by WHERE,
            ' and the server rejects the statement; that error arrives wrapped like any other.
            For Each sp As SqlClient.SqlParameter In aspParams
                ' This ApplicationException is thrown inside the Try, so the generic catch wraps
                ' it once more and the caller sees it as the InnerException.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Example: a parameter named "@fldGradeCode" produces the fragment "[fldGradeCode]
                ' = @fldGradeCode".
                lstSqlFragments.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            ' For that single parameter the full text is UPDATE [SpecieFastGrade] SET
            ' [fldGradeCode] = @fldGradeCode WHERE [fldSpecieCode] = @fldSpecieCode AND
            ' [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID. The WHERE clause writes the key
            ' column names literally instead of using the constants.
            strSQL = "UPDATE [" & clsDbSpecieFastGrade.TableName & "] SET " & String.Join(", ", lstSqlFragments.ToArray) & _
                        " WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    ' The key parameters are added before the caller's, and all of them are bound
                    ' by name. The SqlDbType and value of each caller parameter are used exactly
                    ' as the caller set them.
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = shtfldSpecieCode
                    sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = shtfldSpeciesFastGradeID
                    ' The same parameter objects the caller passed are attached to this command,
                    ' not copies.
                    sqlCmd.Parameters.AddRange(aspParams)

                    ' As with the other updates, a key pair that matches nothing changes zero rows
                    ' and raises no error.
                    sqlCmd.ExecuteNonQuery()
                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Covers both server failures and the missing-"@" check above, so the caller sees one
            ' exception type either way.
            Throw New ApplicationException("clsDbSpecieFastGrade.Update: " & _
                                    "Error updating record in table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region " Update (w/ Connection) "

    ''' <summary>
    ''' Fixed-shape grade-code update on a caller-owned open connection, which is left open
    ''' afterwards.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short, ByVal strfldGradeCode As String)
        Dim strSQL As String = "UPDATE [" & clsDbSpecieFastGrade.TableName & "] SET " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "] = @fldGradeCode " & _
                    "WHERE [" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "] = @fldSpecieCode " & _
                    "AND [" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "] = @fldSpeciesFastGradeID"

        Try
            ' Only the command is created and disposed here, so the connection stays open for the
            ' caller's next statement.
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = shtfldSpecieCode
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = shtfldSpeciesFastGradeID
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = strfldGradeCode

                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Update: " & _
                                "Error updating record in table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Row-driven update on the caller's connection; the key pair and the new grade code are all
    ''' read from the row's current values.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrSpecieFastGrade)
        Dim strSQL As String = "UPDATE [" & clsDbSpecieFastGrade.TableName & "] SET " & _
                "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "] = @fldGradeCode " & _
                "WHERE [" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "] = @fldSpecieCode " & _
                "AND [" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "] = @fldSpeciesFastGradeID"

        Try
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpecieCode)
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID)
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldGradeCode)

                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Update: " & _
                                "Error updating record in table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Dynamic-SET update on a caller-owned connection. The SET list is built from parameter names
    ''' in the same way as the self-connecting overload.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim lstSqlFragments As New List(Of String)

        Try
            ' Every caller parameter must begin with "@"; the first one that does not stops the
            ' loop before any SQL is sent.
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstSqlFragments.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            strSQL = "UPDATE [" & clsDbSpecieFastGrade.TableName & "] SET " & String.Join(", ", lstSqlFragments.ToArray) & _
                        " WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            ' The statement text is assembled before the command is created, so a bad parameter
            ' name fails without touching the connection.
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = shtfldSpecieCode
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = shtfldSpeciesFastGradeID
                sqlCmd.Parameters.AddRange(aspParams)

                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Update: " & _
                                "Error updating record in table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region " Update (w/ Connection & Transaction) "

    ''' <summary>
    ''' Grade-code update enlisted in the caller's transaction. The change becomes visible to other
    ''' sessions only after the caller commits.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short, ByVal strfldGradeCode As String)
        Dim strSQL As String = "UPDATE [" & clsDbSpecieFastGrade.TableName & "] SET " & _
                    "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "] = @fldGradeCode " & _
                    "WHERE [" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "] = @fldSpecieCode " & _
                    "AND [" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "] = @fldSpeciesFastGradeID"

        Try
            ' The command joins stTransaction, which must have been started on scConnection.
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = shtfldSpecieCode
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = shtfldSpeciesFastGradeID
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = strfldGradeCode

                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Update: " & _
                                "Error updating record in table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Transactional, row-driven update; the key pair and grade code come from the row, and commit
    ''' or rollback is up to the caller.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrSpecieFastGrade)
        Dim strSQL As String = "UPDATE [" & clsDbSpecieFastGrade.TableName & "] SET " & _
                "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "] = @fldGradeCode " & _
                "WHERE [" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "] = @fldSpecieCode " & _
                "AND [" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "] = @fldSpeciesFastGradeID"

        Try
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpecieCode)
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = drRow(clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID)
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldGradeCode, clsDbSpecieFastGrade.FieldTypefldGradeCode).Value = drRow(clsDbSpecieFastGrade.FieldNamefldGradeCode)

                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Update: " & _
                                "Error updating record in table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' The most general update: caller-built SET list, caller-owned connection and caller-owned
    ''' transaction. This allows multi-column changes to be grouped with other statements in a
    ''' single commit.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim lstSqlFragments As New List(Of String)

        Try
            ' Validation and fragment building match the other dynamic overloads; only command
            ' creation differs.
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstSqlFragments.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            strSQL = "UPDATE [" & clsDbSpecieFastGrade.TableName & "] SET " & String.Join(", ", lstSqlFragments.ToArray) & _
                        " WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            ' Enlisting the command in the transaction makes this UPDATE part of the caller's unit
            ' of work; a failure here rolls nothing back by itself.
            Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpecieCode, clsDbSpecieFastGrade.FieldTypefldSpecieCode).Value = shtfldSpecieCode
                sqlCmd.Parameters.Add("@" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID, clsDbSpecieFastGrade.FieldTypefldSpeciesFastGradeID).Value = shtfldSpeciesFastGradeID
                sqlCmd.Parameters.AddRange(aspParams)

                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Update: " & _
                                "Error updating record in table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region " GetDataRow "

    ''' <summary>
    ''' Reads the table with no WHERE clause and returns the first row received, or Nothing when the
    ''' table is empty. The SELECT has no ORDER BY, so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrSpecieFastGrade
        ' Stays Nothing unless at least one row is read, which is the empty-table result.
        Dim drRow As clsDrSpecieFastGrade = Nothing

        Try
            ' The three columns are listed by name so the result lines up with the typed table's
            ' columns when the adapter fills it.
            Dim strSQL As String = "SELECT [" & clsDbSpecieFastGrade.FieldNamefldSpecieCode & "], " & _
                                      "[" & clsDbSpecieFastGrade.FieldNamefldSpeciesFastGradeID & "], " & _
                                      "[" & clsDbSpecieFastGrade.FieldNamefldGradeCode & "] " & _
                                   "FROM [" & clsDbSpecieFastGrade.TableName & "]"

            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30

                    ' The adapter uses the command's open connection; because the connection is
                    ' already open, Fill leaves it open for the Close below.
                    Using sqlDa As New SqlClient.SqlDataAdapter(sqlCmd)
                        Using dt As New clsDtSpecieFastGrade
                            ' Fill loads every row the query returns into the typed table,
                            ' although only the first row is used.
                            sqlDa.Fill(dt)

                            ' An empty table skips the cast and the method returns Nothing;
                            ' callers must check for that.
                            If dt.Rows.Count > 0 Then
                                ' The cast works because the typed table creates its rows as
                                ' clsDrSpecieFastGrade. The row keeps its reference to the table
                                ' after the Using disposes the table, so its column values remain
                                ' readable.
                                drRow = DirectCast(dt.Rows(0), clsDrSpecieFastGrade)
                            End If
                        End Using
                    End Using
                End Using

                sqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataRow: " & _
                                    "Error retrieving data from table """ & clsDbSpecieFastGrade.TableName & """: " & ex.Message, ex)

        End Try

        ' Returned outside the Try, so the only way out other than an exception is this row or
        ' Nothing.
        Return drRow

    End Function

#End Region

#End Region

End Class
