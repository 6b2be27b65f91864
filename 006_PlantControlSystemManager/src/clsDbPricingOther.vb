' Writes rows of the PricingOther table through parameterized INSERT and UPDATE statements,
' reading values from row objects by the class's column-name constants. Each operation comes in
' three connection forms: one opens and closes its own connection from
' Connection.PcsConnectionString, one runs on an open connection the caller supplies, and one also
' enlists the command in the caller's SqlTransaction so that several writes commit or roll back
' together. Values arrive as separate arguments, as a clsDrPricingOther row indexed by column
' name, or, for updates only, as a list of SqlParameters whose names become the SET clause. Every
' failure except a thread abort is rethrown as an ApplicationException naming the method and
' table, with the original exception kept as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricingOther

	''' <summary>
	''' Name of DbPricingOther field PricingOtherCode.
	''' </summary>
    Public Const FieldNamefldPricingOtherCode As String = "fldPricingOtherCode"

	''' <summary>
	''' SqlDbType of DbPricingOther field PricingOtherCode.
	''' </summary>
    Public Const FieldTypefldPricingOtherCode As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' Name of DbPricingOther field PricingOtherDescription.
	''' </summary>
    Public Const FieldNamefldPricingOtherDescription As String = "fldPricingOtherDescription"

	''' <summary>
	''' SqlDbType of DbPricingOther field PricingOtherDescription.
	''' </summary>
    Public Const FieldTypefldPricingOtherDescription As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' Name of DbPricingOther field fldPricingOtherActive.
	''' </summary>
    Public Const FieldNamefldPricingOtherActive As String = "fldPricingOtherActive"

	''' <summary>
	''' SqlDbType of DbPricingOther field fldPricingOtherActive.
	''' </summary>
    Public Const FieldTypefldPricingOtherActive As SqlDbType = SqlDbType.bit

	''' <summary>
	''' Name of DbPricingOther field fldSpecieCode.
	''' </summary>
    Public Const FieldNamefldSpecieCode As String = "fldSpecieCode"

	''' <summary>
	''' SqlDbType of DbPricingOther field fldSpecieCode.
	''' </summary>
    Public Const FieldTypefldSpecieCode As SqlDbType = SqlDbType.SmallInt


#Region "Public Shared Methods"

	''' <summary>
	''' Insert a record to DbPricingOther in DbPcs.
	''' </summary>
    Friend Shared Sub Insert(ByVal strfldPricingOtherCode As String, ByVal strfldPricingOtherDescription As String, ByVal blnfldPricingOtherActive As Boolean, ByVal shtfldSpecieCode As Short)
		' The Try covers building the SQL, opening the connection and executing, so a failure to
		' connect is reported through the same ApplicationException as a failed insert.
		Try
            ' All four columns are listed, including fldPricingOtherCode, which the updates use to
            ' find a record, so the caller supplies that code and the database does not generate
            ' it.
            Dim strSql As String = "INSERT INTO [PricingOther] " & _
                                   "([fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode]) " & _
					               "VALUES (@fldPricingOtherCode, @fldPricingOtherDescription, @fldPricingOtherActive, @fldSpecieCode)"

            ' A fresh connection is made for each call, and the Using block disposes it even when
            ' Open or the insert throws, so a failure does not leave the connection open.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The statement may run for up to 30 seconds; a timeout raises an exception
                    ' that the general catch below wraps.
                    scCommand.CommandTimeout = 30
                    ' VarChar is given no size, so SqlClient sizes the parameter from the string
                    ' it receives; the names here must match the @ names in the SQL text exactly,
                    ' because binding is by name, not by position.
                    scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                    scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = strfldPricingOtherDescription
                    ' A Boolean maps straight onto the Bit column: True is sent as 1 and False as
                    ' 0.
                    scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = blnfldPricingOtherActive
                    ' Short matches SmallInt, so any value from -32768 to 32767 passes through
                    ' without conversion.
                    scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    ' The affected-row count is ignored; a successful insert returns nothing to
                    ' the caller.
                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general handler below does not catch it
            ' and turn it into an ApplicationException.
            Throw

        Catch ex As Exception
            ' Any other failure, such as a SqlException from a constraint or a lost connection, is
            ' wrapped with the method and table names, and the original stays available as
            ' InnerException.
            Throw New System.ApplicationException("clsDbPricingOther.Insert: Error inserting record to table ""PricingOther"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Insert a record to DbPricingOther in DbPcs.
	''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPricingOther.clsDrPricingOther)
		' Performs the same insert as the argument form, but every value comes from the row
		' object, including the fldPricingOtherCode value.
		Try
            Dim strSql As String = "INSERT INTO [PricingOther] " & _
                                   "([fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode]) " & _
                                   "VALUES (@fldPricingOtherCode, @fldPricingOtherDescription, @fldPricingOtherActive, @fldSpecieCode)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Each value is fetched from the row by its column-name constant and assigned
                    ' as the object the row returns, so a value that cannot be converted to the
                    ' declared SqlDbType fails at ExecuteNonQuery, not at this assignment.
                    scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherCode)
                    scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherDescription)
                    scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = drRow(FieldNamefldPricingOtherActive)
                    scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Insert: Error inserting record to table ""PricingOther"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Insert a record to DbPricingOther in DbPcs.
	''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String, ByVal strfldPricingOtherDescription As String, ByVal blnfldPricingOtherActive As Boolean, ByVal shtfldSpecieCode As Short)
		' Runs on the caller's connection, which must already be open; this method neither opens
		' nor closes it, so the caller owns its lifetime and can reuse it for several writes.
		Try
			Dim strSql As String = "INSERT INTO [PricingOther] " & _
                                   "([fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode]) " & _
                                   "VALUES (@fldPricingOtherCode, @fldPricingOtherDescription, @fldPricingOtherActive, @fldSpecieCode)"

            ' Only the command is disposed here. Because no transaction is attached, SqlClient
            ' refuses to run this command if the connection has a pending local transaction; use
            ' the transaction overload in that case.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = strfldPricingOtherDescription
                scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = blnfldPricingOtherActive
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                scCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Insert: Error inserting record to table ""PricingOther"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Insert a record to DbPricingOther in DbPcs.
	''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbPricingOther.clsDrPricingOther)
		Try
            Dim strSql As String = "INSERT INTO [PricingOther] " & _
                                   "([fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode]) " & _
                                   "VALUES (@fldPricingOtherCode, @fldPricingOtherDescription, @fldPricingOtherActive, @fldSpecieCode)"

            ' The row supplies the values, and the caller's open connection carries the command,
            ' which stays open after this method returns.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherCode)
                scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherDescription)
                scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = drRow(FieldNamefldPricingOtherActive)
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                scCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Insert: Error inserting record to table ""PricingOther"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Insert a record to DbPricingOther in DbPcs.
	''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPricingOtherCode As String, ByVal strfldPricingOtherDescription As String, ByVal blnfldPricingOtherActive As Boolean, ByVal shtfldSpecieCode As Short)
		' The transaction must come from scConnection; SqlClient rejects a command whose
		' transaction belongs to a different connection.
		Try
			Dim strSql As String = "INSERT INTO [PricingOther] " & _
                                   "([fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode]) " & _
                                   "VALUES (@fldPricingOtherCode, @fldPricingOtherDescription, @fldPricingOtherActive, @fldSpecieCode)"

            ' Passing the transaction enlists the insert in it, so the row becomes permanent only
            ' when the caller commits and is removed on rollback.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = strfldPricingOtherDescription
                scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = blnfldPricingOtherActive
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                scCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
            ' The exception is wrapped but the transaction is left as it is; committing or rolling
            ' back after a failure stays the caller's job.
            Throw New System.ApplicationException("clsDbPricingOther.Insert: Error inserting record to table ""PricingOther"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Insert a record to DbPricingOther in DbPcs.
	''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbPricingOther.clsDrPricingOther)
		Try
            Dim strSql As String = "INSERT INTO [PricingOther] " & _
                                   "([fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode]) " & _
                                   "VALUES (@fldPricingOtherCode, @fldPricingOtherDescription, @fldPricingOtherActive, @fldSpecieCode)"

            ' The row-based insert is enlisted in the caller's transaction, so it commits or rolls
            ' back together with the caller's other commands.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherCode)
                scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherDescription)
                scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = drRow(FieldNamefldPricingOtherActive)
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                scCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Insert: Error inserting record to table ""PricingOther"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Update a record to DbPricingOther in DbPcs.
	''' </summary>
    Friend Shared Sub Update(ByVal strfldPricingOtherCode As String, ByVal strfldPricingOtherDescription As String, ByVal blnfldPricingOtherActive As Boolean, ByVal shtfldSpecieCode As Short)
		' Overwrites the description, active flag and species code of the record matching the
		' code; the code itself cannot change here, because it appears only in the WHERE clause.
		Try
            Dim strSql As String = "UPDATE [PricingOther] SET " & _
                                   "[fldPricingOtherDescription] = @fldPricingOtherDescription, " & _
                                           "[fldPricingOtherActive] = @fldPricingOtherActive, " & _
                                           "[fldSpecieCode] = @fldSpecieCode " & _
                                   "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                    scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = strfldPricingOtherDescription
                    scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = blnfldPricingOtherActive
                    scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
					' The row count from ExecuteNonQuery is discarded, so a code that matches no
					' record updates nothing and the method still returns normally.
					scCommand.ExecuteNonQuery()

				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Update: Error updating record in table ""PricingOther"": " & ex.Message, ex)

		End Try

	End Sub

    ''' <summary>
    ''' In this row form, the row's fldPricingOtherCode value picks the target record, and its other
    ''' three values overwrite the stored ones.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbPricingOther.clsDrPricingOther)
        Try
            Dim strSql As String = "UPDATE [PricingOther] SET " & _
                                   "[fldPricingOtherDescription] = @fldPricingOtherDescription, " & _
                                           "[fldPricingOtherActive] = @fldPricingOtherActive, " & _
                                           "[fldSpecieCode] = @fldSpecieCode " & _
                                   "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The code read from the row must equal the stored code; if the row holds a
                    ' different code, the UPDATE targets another record or none.
                    scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherCode)
                    scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherDescription)
                    scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = drRow(FieldNamefldPricingOtherActive)
                    scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Update: Error updating record in table ""PricingOther"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Update(ByVal strfldPricingOtherCode As String, ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Collects one "column = parameter" assignment for each supplied parameter, to become
            ' the SET clause.
            Dim strColumnList As New List(Of String)

            For Each sp As SqlClient.SqlParameter In aspParams
                ' A name without the leading @ is rejected before any connection opens. The
                ' general catch below wraps this exception again, so its message reaches the
                ' caller behind the method's own error text.
                If (Not sp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' For example, a parameter named @fldSpecieCode yields [fldSpecieCode] =
                ' @fldSpecieCode: the @ is trimmed for the bracketed column name and kept for the
                ' value reference.
                strColumnList.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"}) & "] = " & sp.ParameterName)
            Next

            ' With @fldPricingOtherActive and @fldSpecieCode this gives UPDATE [PricingOther] SET
            ' [fldPricingOtherActive] = @fldPricingOtherActive, [fldSpecieCode] = @fldSpecieCode
            ' WHERE [fldPricingOtherCode] = @fldPricingOtherCode. With no parameters the SET list
            ' is empty, the server rejects the statement, and the caller sees the wrapped
            ' exception.
            Dim strSql As String = "UPDATE [PricingOther] SET " & String.Join(", ", strColumnList.ToArray) & " WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' This method adds the @fldPricingOtherCode parameter itself, so the supplied
                    ' list must not contain it too; the name would then be declared twice and the
                    ' statement would fail.
                    scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                    ' AddRange attaches the caller's own SqlParameter objects. A parameter already
                    ' held by another command's collection cannot be added, so build new
                    ' parameters for each call.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Update: Error updating record in table ""PricingOther"": " & ex.Message, ex)

        End Try

    End Sub

	''' <summary>
	''' Update a record to DbPricingOther in DbPcs.
	''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String, ByVal strfldPricingOtherDescription As String, ByVal blnfldPricingOtherActive As Boolean, ByVal shtfldSpecieCode As Short)
		' Performs the same three-column overwrite as the standalone update, run on the caller's
		' already open connection, which is left open afterwards.
		Try
            Dim strSql As String = "UPDATE [PricingOther] SET " & _
                                   "[fldPricingOtherDescription] = @fldPricingOtherDescription, " & _
                                           "[fldPricingOtherActive] = @fldPricingOtherActive, " & _
                                           "[fldSpecieCode] = @fldSpecieCode " & _
                                   "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = strfldPricingOtherDescription
                scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = blnfldPricingOtherActive
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                scCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Update: Error updating record in table ""PricingOther"": " & ex.Message, ex)

		End Try

	End Sub

    ''' <summary>
    ''' In this row form on a caller-supplied open connection, the row's code selects the record and
    ''' the connection stays open when the method returns.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbPricingOther.clsDrPricingOther)
        Try
            Dim strSql As String = "UPDATE [PricingOther] SET " & _
                                   "[fldPricingOtherDescription] = @fldPricingOtherDescription, " & _
                                           "[fldPricingOtherActive] = @fldPricingOtherActive, " & _
                                           "[fldSpecieCode] = @fldSpecieCode " & _
                                   "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherCode)
                scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherDescription)
                scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = drRow(FieldNamefldPricingOtherActive)
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Update: Error updating record in table ""PricingOther"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Performs a partial update on the caller's open connection, with the SET clause built from
    ''' parameter names as in the standalone partial update.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String, ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strColumnList As New List(Of String)

            For Each sp As SqlClient.SqlParameter In aspParams
                ' The check runs before the command is created, so a bad name fails without
                ' touching the database or the connection.
                If (Not sp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                strColumnList.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"}) & "] = " & sp.ParameterName)
            Next

            Dim strSql As String = "UPDATE [PricingOther] SET " & String.Join(", ", strColumnList.ToArray) & " WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

            ' No transaction is attached, so this form suits only a connection with no pending
            ' local transaction.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Update: Error updating record in table ""PricingOther"": " & ex.Message, ex)

        End Try

    End Sub

	''' <summary>
	''' Update a record to DbPricingOther in DbPcs.
	''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPricingOtherCode As String, ByVal strfldPricingOtherDescription As String, ByVal blnfldPricingOtherActive As Boolean, ByVal shtfldSpecieCode As Short)
		' In this transactional form, the overwrite is held in the caller's transaction and undone
		' if that transaction rolls back.
		Try
            Dim strSql As String = "UPDATE [PricingOther] SET " & _
                                   "[fldPricingOtherDescription] = @fldPricingOtherDescription, " & _
                                           "[fldPricingOtherActive] = @fldPricingOtherActive, " & _
                                           "[fldSpecieCode] = @fldSpecieCode " & _
                                   "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

            ' The transaction object must be one started on scConnection, or SqlClient refuses to
            ' run the command.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = strfldPricingOtherDescription
                scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = blnfldPricingOtherActive
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                scCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Update: Error updating record in table ""PricingOther"": " & ex.Message, ex)

		End Try

	End Sub

    ''' <summary>
    ''' In this row form inside the caller's transaction, the row's code selects the record and the
    ''' change commits or rolls back with the caller's other work.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbPricingOther.clsDrPricingOther)
        Try
            Dim strSql As String = "UPDATE [PricingOther] SET " & _
                                   "[fldPricingOtherDescription] = @fldPricingOtherDescription, " & _
                                           "[fldPricingOtherActive] = @fldPricingOtherActive, " & _
                                           "[fldSpecieCode] = @fldSpecieCode " & _
                                   "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherCode)
                scCommand.Parameters.Add("@fldPricingOtherDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherDescription)
                scCommand.Parameters.Add("@fldPricingOtherActive", SqlDbType.Bit).Value = drRow(FieldNamefldPricingOtherActive)
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPricingOther.Update: Error updating record in table ""PricingOther"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Combines the parameter-built SET clause with enlistment in the caller's transaction, so
    ''' several partial updates to different records can be committed as one unit.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPricingOtherCode As String, ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strColumnList As New List(Of String)

            For Each sp As SqlClient.SqlParameter In aspParams
                If (Not sp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                strColumnList.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"}) & "] = " & sp.ParameterName)
            Next

            ' The column names come from the parameter names and become part of the SQL text, so
            ' they must be real PricingOther columns; the values still travel as parameters.
            Dim strSql As String = "UPDATE [PricingOther] SET " & String.Join(", ", strColumnList.ToArray) & " WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                ' The caller's parameters run under stTransaction as well, so their values take
                ' effect only if that transaction commits.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The SqlException is kept as InnerException, so a caller can inspect its error number
            ' before deciding whether to roll back the transaction.
            Throw New System.ApplicationException("clsDbPricingOther.Update: Error updating record in table ""PricingOther"": " & ex.Message, ex)

        End Try

    End Sub

#End Region


End Class
