' Writes new rows into the ProductType table through parameterised INSERT statements, in overloads
' that differ by where the connection comes from and how the key is set. Overloads without a
' connection argument open their own from Connection.PcsConnectionString and dispose it; overloads
' given a connection, or a connection plus a transaction, run on it and leave it open for the
' caller. Auto-key variants let the database assign fldProductTypeID and read it back with SELECT
' @@Identity on the same connection, returning it or writing it into the row, while manual-key
' variants send an explicit ID. Each variant wraps failures in an ApplicationException but lets
' thread aborts pass through unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductType

#Region " Field Members "

	''' <summary>
	''' Each column has a name constant, used to index clsDrProductType rows in the row-based
	''' inserts, and a SqlDbType constant giving its SQL type; the parameters below are typed the
	''' same way (Int, VarChar, Bit).
	''' </summary>
	Public Const FieldNamefldProductTypeID As String = "fldProductTypeID"
	Public Const FieldTypefldProductTypeID As SqlDbType = SqlDbType.Int

	''' <summary>
	''' VarChar column; the value-based inserts send the description exactly as passed, with no
	''' trimming or length check here.
	''' </summary>
	Public Const FieldNamefldProductTypeDescription As String = "fldProductTypeDescription"
	Public Const FieldTypefldProductTypeDescription As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' Bit columns take Boolean values: True is stored as 1 and False as 0.
	''' </summary>
	Public Const FieldNamefldProductTypeActive As String = "fldProductTypeActive"
	Public Const FieldTypefldProductTypeActive As SqlDbType = SqlDbType.Bit

	''' <summary>
	''' Order, IsSubOp and ProductExoGroupID are the three columns the value-based inserts accept as
	''' Nullable and may store as SQL NULL.
	''' </summary>
	Public Const FieldNamefldProductTypeOrder As String = "fldProductTypeOrder"
	Public Const FieldTypefldProductTypeOrder As SqlDbType = SqlDbType.Int

	Public Const FieldNamefldProductTypeIsSubOp As String = "fldProductTypeIsSubOp"
	Public Const FieldTypefldProductTypeIsSubOp As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' This column name has no fld prefix, so the constant string must keep matching the column
    ''' name exactly for the row indexers to find it.
    ''' </summary>
    Public Const FieldNameProductExoGroupID As String = "ProductExoGroupID"
    Public Const FieldTypeProductExoGroupID As SqlDbType = SqlDbType.Int

#End Region

#Region " Insert "

	''' <summary>
	''' This method inserts a record into the ProductType table.
	''' </summary>
	''' <param name="strfldProductTypeDescription">Value to be inserted into the fldProductTypeDescription field.</param>
	''' <param name="blnfldProductTypeActive">Value to be inserted into the fldProductTypeActive field.</param>
	''' <param name="intfldProductTypeOrder">Value to be inserted into the fldProductTypeOrder field.</param>
	''' <param name="blnfldProductTypeIsSubOp">Value to be inserted into the fldProductTypeIsSubOp field.</param>
	''' <param name="intProductExoGroupID">Value to be inserted into the ProductExoGroupID field</param>
    Friend Shared Function Insert( _
     ByVal strfldProductTypeDescription As String, _
     ByVal blnfldProductTypeActive As Boolean, _
     ByVal intfldProductTypeOrder As Nullable(Of Integer), _
     ByVal blnfldProductTypeIsSubOp As Nullable(Of Boolean), _
     ByVal intProductExoGroupID As Nullable(Of Integer) _
    ) As Integer

        ' The first Catch rethrows thread aborts as they are; every other exception is wrapped so
        ' the caller sees which method and table failed, with the original kept as InnerException.
        Try

            ' fldProductTypeID is left out so the database generates it; the SELECT @@Identity
            ' that follows depends on that generation.
            Dim strSQL As String = "INSERT INTO [ProductType] " & _
                "([fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
                "VALUES (@fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID)"

            ' This overload owns the connection: it is opened here and disposed at End Using even
            ' when an exception escapes.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Thirty seconds per command; a slower statement raises a SqlException that
                    ' the Catch below wraps.
                    scCommand.CommandTimeout = 30

                    ' Unlike the nullable columns below, the description has no null branch, so a
                    ' Nothing string becomes a null parameter value rather than DBNull.Value.
                    scCommand.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = strfldProductTypeDescription

                    scCommand.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = blnfldProductTypeActive

                    ' A Nullable without a value becomes DBNull.Value so the column stores SQL
                    ' NULL; for example Nothing writes NULL, while 5 writes 5.
                    If intfldProductTypeOrder.HasValue = False Then
                        scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = DBNull.Value
                    Else
                        ' HasValue is True on this branch, so assigning the Nullable boxes its
                        ' underlying Integer.
                        scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = intfldProductTypeOrder
                    End If

                    ' Same null mapping for the sub-operation flag: Nothing gives NULL, False
                    ' gives 0, True gives 1.
                    If blnfldProductTypeIsSubOp.HasValue = False Then
                        scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = blnfldProductTypeIsSubOp
                    End If

                    ' ProductExoGroupID follows the same rule, so a row can be stored with no
                    ' group.
                    If intProductExoGroupID.HasValue = False Then
                        scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = intProductExoGroupID
                    End If

                    ' The affected-row count is ignored; a failed insert surfaces as an exception
                    ' instead.
                    scCommand.ExecuteNonQuery()

                End Using

                ' @@Identity is scoped to the session, so this query must run on the same open
                ' connection right after the insert; on another connection it would not report
                ' this row's key.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30

                    ' ExecuteScalar returns the identity as a decimal; for example a new key of 42
                    ' comes back as 42D and CInt makes it the Integer 42. If it were DBNull, CInt
                    ' would throw and the error would be wrapped below.
                    Insert = CInt(scCommand.ExecuteScalar)

                End Using

                ' Closing here and disposing at End Using are both applied; the second has no
                ' further effect.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Throw with no argument keeps the abort's type and stack, so the general Catch below
            ' does not turn it into an ApplicationException.
            Throw

        Catch exp As Exception
            ' The message names the class, method and table, and the inner exception keeps the SQL
            ' error detail.
            Throw New ApplicationException("clsDbProductType.Insert: " & _
             "Error inserting record to table ""ProductType"": " & _
             exp.Message, exp)

        End Try
    End Function

    ''' <summary>
    ''' This method inserts a record into the ProductType table.
    ''' </summary>
    ''' <param name="intfldProductTypeID">Value to be inserted into the fldProductTypeID field.</param>
    ''' <param name="strfldProductTypeDescription">Value to be inserted into the fldProductTypeDescription field.</param>
    ''' <param name="blnfldProductTypeActive">Value to be inserted into the fldProductTypeActive field.</param>
    ''' <param name="intfldProductTypeOrder">Value to be inserted into the fldProductTypeOrder field.</param>
    ''' <param name="blnfldProductTypeIsSubOp">Value to be inserted into the fldProductTypeIsSubOp field.</param>
	''' <param name="intProductExoGroupID">Value to be inserted into the ProductExoGroupID field</param>
	Friend Shared Sub Insert( _
	 ByVal intfldProductTypeID As Integer, _
	 ByVal strfldProductTypeDescription As String, _
	 ByVal blnfldProductTypeActive As Boolean, _
     ByVal intfldProductTypeOrder As Nullable(Of Integer), _
     ByVal blnfldProductTypeIsSubOp As Nullable(Of Boolean), _
     ByVal intProductExoGroupID As Nullable(Of Integer) _
	)

		' The caller supplies the key, so nothing is read back and this overload returns no value.
		Try

            ' Writing an explicit value into the identity column needs IDENTITY_INSERT ON in the
            ' session; switching it on and off inside the same batch keeps the setting confined to
            ' this one command.
            Dim strSQL As String = "SET IDENTITY_INSERT [ProductType] ON; INSERT INTO [ProductType] " & _
               "([fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
               "VALUES (@fldProductTypeID, @fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID); SET IDENTITY_INSERT [ProductType] OFF"

            ' Own connection, opened here and disposed at End Using, as in the auto-key overload.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Same thirty-second limit; the whole three-statement batch runs as one
                    ' command under it.
                    scCommand.CommandTimeout = 30

                    ' The ID is stored unchanged; for example 12 gives a row whose
                    ' fldProductTypeID is 12 instead of the next generated number.
                    scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID

                    ' Description and Active are sent as given, with no null mapping.
                    scCommand.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = strfldProductTypeDescription

                    scCommand.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = blnfldProductTypeActive

                    ' The nullable columns follow the same Nothing-to-DBNull rule as the auto-key
                    ' overload.
                    If intfldProductTypeOrder.HasValue = False Then
                        scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = intfldProductTypeOrder
                    End If

                    If blnfldProductTypeIsSubOp.HasValue = False Then
                        scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = blnfldProductTypeIsSubOp
                    End If

                    If intProductExoGroupID.HasValue = False Then
                        scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = intProductExoGroupID
                    End If

                    ' One execution runs the ON, the INSERT and the OFF in order on this
                    ' connection.
                    scCommand.ExecuteNonQuery()

                End Using

                ' No identity query follows, since the key was supplied by the caller.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in every overload here.
            Throw

        Catch exp As Exception
            ' Failures are wrapped with the method name and the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbProductType.Insert: " & _
             "Error inserting record to table ""ProductType"": " & _
             exp.Message, exp)

        End Try
	End Sub

	''' <summary>
	''' This method inserts a record into the ProductType table.
	''' </summary>
	''' <param name="drRow">A clsDrProductType object containing the values to be inserted.</param>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal drRow As clsDbProductType.clsDrProductType _
	)

		' Row-based auto-key variant: values come from drRow and the generated key is written back
		' into it.
		Try

			' fldProductTypeID is omitted so the database generates it, as in the value-based
			' auto-key insert.
			Dim strSQL As String = "INSERT INTO [ProductType] " & _
			  "([fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
			  "VALUES (@fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID)"

			' Own connection, opened here and disposed at End Using.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30

					' Each row value is sent exactly as the row returns it; there is no null
					' mapping here, so whatever the row holds for an empty column is what the
					' parameter receives.
					scCommand.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductTypeDescription)
					scCommand.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductTypeActive)
					' Order, IsSubOp and ProductExoGroupID get no HasValue check in this variant,
					' unlike the value-based overloads.
					scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeOrder)
					scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = drRow(FieldNamefldProductTypeIsSubOp)
                    scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = drRow(FieldNameProductExoGroupID)

                    ' Executed before the identity query so that @@Identity reflects this insert.
                    scCommand.ExecuteNonQuery()

				End Using

				' Same connection as the insert, so the session-scoped @@Identity returns this
				' row's key.
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30

					' The raw scalar is stored into the row's ID column without CInt, so after the
					' call the caller's row carries the new key.
					drRow(FieldNamefldProductTypeID) = scCommand.ExecuteScalar

				End Using

				' Close before disposal; the row already holds the key at this point.
				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Thread aborts are rethrown unwrapped.
			Throw

		Catch exp As Exception
			' The message names InsertAutoKeys, so callers can tell which variant failed.
			Throw New ApplicationException("clsDbProductType.InsertAutoKeys: " & _
			 "Error inserting record to table ""ProductType"": " & _
			 exp.Message, exp)

		End Try
	End Sub

	''' <summary>
	''' This method inserts a record into the ProductType table.
	''' </summary>
	''' <param name="drRow">A clsDrProductType object containing the values to be inserted.</param>
	Friend Shared Sub InsertManualKeys( _
	 ByVal drRow As clsDbProductType.clsDrProductType _
	)

		' Row-based manual-key variant: the row's own ID is inserted and nothing is read back.
		Try

			' The IDENTITY_INSERT switch wraps the insert in one batch so an explicit value can go
			' into the identity column.
			Dim strSQL As String = "SET IDENTITY_INSERT [ProductType] ON; INSERT INTO [ProductType] " & _
			 "([fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
             "VALUES (@fldProductTypeID, @fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID); SET IDENTITY_INSERT [ProductType] OFF"

			' Own connection, opened here and disposed at End Using.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30

					' The key is read from the row's ID column, so it must be set before the call;
					' for example a row with ID 12 stores 12.
					scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
					scCommand.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductTypeDescription)
					' The remaining columns are copied from the row as they stand, with no null
					' mapping.
					scCommand.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductTypeActive)
					scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeOrder)
					scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = drRow(FieldNamefldProductTypeIsSubOp)
                    scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = drRow(FieldNameProductExoGroupID)

                    ' A single execution runs the ON, INSERT and OFF statements together.
                    scCommand.ExecuteNonQuery()

				End Using

				' Nothing is read back; the row already holds its key.
				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Thread aborts pass through unwrapped.
			Throw

		Catch exp As Exception
			' Failures are wrapped with the table name and the original exception kept as
			' InnerException.
			Throw New ApplicationException("clsDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & _
			 exp.Message, exp)

		End Try
	End Sub

	''' <summary>
	''' This method inserts a record into the ProductType table.
	''' </summary>
	''' <param name="scConnection">An open, valid SqlConnection object</param>
	''' <param name="strfldProductTypeDescription">Value to be inserted into the fldProductTypeDescription field.</param>
	''' <param name="blnfldProductTypeActive">Value to be inserted into the fldProductTypeActive field.</param>
	''' <param name="intfldProductTypeOrder">Value to be inserted into the fldProductTypeOrder field.</param>
	''' <param name="blnfldProductTypeIsSubOp">Value to be inserted into the fldProductTypeIsSubOp field.</param>
	''' <param name="intProductExoGroupID">Value to be inserted into the ProductExoGroupID field</param>
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal strfldProductTypeDescription As String, _
	 ByVal blnfldProductTypeActive As Boolean, _
     ByVal intfldProductTypeOrder As Nullable(Of Integer), _
     ByVal blnfldProductTypeIsSubOp As Nullable(Of Boolean), _
     ByVal intProductExoGroupID As Nullable(Of Integer) _
	) As Integer

		' Caller-owned connection: it must already be open, and it is neither opened nor closed
		' here, so several calls can share it.
		Try

            ' The key column is left out so the database generates it.
            Dim strSQL As String = "INSERT INTO [ProductType] " & _
              "([fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
              "VALUES (@fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID)"


			' Runs on the caller's connection; nothing here changes its state.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30

				' Description and Active are sent as passed.
				scCommand.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = strfldProductTypeDescription

				scCommand.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = blnfldProductTypeActive

				' Nothing becomes DBNull.Value, so the column stores SQL NULL.
				If intfldProductTypeOrder.HasValue = False Then
					scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = intfldProductTypeOrder
				End If

				' Sub-operation flag: Nothing gives NULL, otherwise 0 or 1.
				If blnfldProductTypeIsSubOp.HasValue = False Then
					scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = blnfldProductTypeIsSubOp
				End If

                ' ProductExoGroupID uses the same null rule.
                If intProductExoGroupID.HasValue = False Then
                    scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = intProductExoGroupID
                End If

                ' Runs before the identity query so @@Identity reflects this insert.
                scCommand.ExecuteNonQuery()

			End Using

			' Run on the same connection as the insert so the session-scoped @@Identity sees its
			' key.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30

				' CInt turns the decimal identity into the Integer result, for example 42D into
				' 42.
				Insert = CInt(scCommand.ExecuteScalar)

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Thread aborts are rethrown unwrapped; the caller's connection stays open either way.
			Throw

		Catch exp As Exception
			' The wrapped message names the method and table; the caller still has to close its
			' connection.
			Throw New ApplicationException("clsDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & _
			 exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' This method inserts a record into the ProductType table.
	''' </summary>
	''' <param name="scConnection">An open, valid SqlConnection object</param>
	''' <param name="intfldProductTypeID">Value to be inserted into the fldProductTypeID field.</param>
	''' <param name="strfldProductTypeDescription">Value to be inserted into the fldProductTypeDescription field.</param>
	''' <param name="blnfldProductTypeActive">Value to be inserted into the fldProductTypeActive field.</param>
	''' <param name="intfldProductTypeOrder">Value to be inserted into the fldProductTypeOrder field.</param>
	''' <param name="blnfldProductTypeIsSubOp">Value to be inserted into the fldProductTypeIsSubOp field.</param>
	''' <param name="intProductExoGroupID">Value to be inserted into the ProductExoGroupID field</param>
    Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal intfldProductTypeID As Integer, _
	 ByVal strfldProductTypeDescription As String, _
	 ByVal blnfldProductTypeActive As Boolean, _
     ByVal intfldProductTypeOrder As Nullable(Of Integer), _
     ByVal blnfldProductTypeIsSubOp As Nullable(Of Boolean), _
     ByVal intProductExoGroupID As Nullable(Of Integer) _
    )

        ' Explicit-key insert on a caller-owned connection that must already be open.
        Try

            ' This statement does not switch IDENTITY_INSERT, so inserting into the identity
            ' column only succeeds when the caller has already set IDENTITY_INSERT ON for
            ' ProductType on this connection.
            Dim strSQL As String = "INSERT INTO [ProductType] " & _
              "([fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
              "VALUES (@fldProductTypeID, @fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID)"


            ' The caller's connection is used as is and left open.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' The supplied ID is stored unchanged.
                scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID

                scCommand.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = strfldProductTypeDescription

                scCommand.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = blnfldProductTypeActive

                ' The nullable columns follow the same Nothing-to-DBNull rule as the other
                ' overloads.
                If intfldProductTypeOrder.HasValue = False Then
                    scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = intfldProductTypeOrder
                End If

                If blnfldProductTypeIsSubOp.HasValue = False Then
                    scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = blnfldProductTypeIsSubOp
                End If

                If intProductExoGroupID.HasValue = False Then
                    scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = intProductExoGroupID
                End If

                ' No identity read follows, since the caller chose the key.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw

        Catch exp As Exception
            ' Other failures are wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsDbProductType.Insert: " & _
            "Error inserting record to table ""ProductType"": " & _
            exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' This method uses an existing SqlConnection to insert a record into the ProductType table.
    ''' </summary>
    ''' <param name="scConnection">An open, valid SqlConnection object</param>
    ''' <param name="drRow">A clsDrProductType object containing the values to be inserted.</param>
    Friend Shared Sub InsertAutoKeys( _
     ByVal scConnection As SqlConnection, _
     ByVal drRow As clsDbProductType.clsDrProductType _
    )

        ' Row-based auto-key insert on a caller-owned, already open connection; the new key is
        ' written back into drRow.
        Try

            ' The key column is left out so the database generates it.
            Dim strSQL As String = "INSERT INTO [ProductType] " & _
              "([fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
              "VALUES (@fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID)"

            ' Runs on the caller's connection, which is left open.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Row values are sent as the row returns them, with no null mapping.
                scCommand.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductTypeDescription)
                scCommand.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductTypeActive)
                scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeOrder)
                scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = drRow(FieldNamefldProductTypeIsSubOp)
                scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = drRow(FieldNameProductExoGroupID)

                ' Must run before the identity query on the same connection.
                scCommand.ExecuteNonQuery()

            End Using

            ' Same session as the insert, so @@Identity returns its key.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30

                ' The raw scalar is written back into the row without CInt.
                drRow(FieldNamefldProductTypeID) = scCommand.ExecuteScalar

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw

        Catch exp As Exception
            ' The message names InsertAutoKeys.
            Throw New ApplicationException("clsDbProductType.InsertAutoKeys: " & _
             "Error inserting record to table ""ProductType"": " & _
             exp.Message, exp)

        End Try
    End Sub

	''' <summary>
	''' This method uses an existing SqlConnection to insert a record into the ProductType table.
	''' </summary>
	''' <param name="scConnection">An open, valid SqlConnection object</param>
	''' <param name="drRow">A clsDrProductType object containing the values to be inserted.</param>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsDbProductType.clsDrProductType _
	)

		' Row-based explicit-key insert on a caller-owned, already open connection.
		Try

			' There is no IDENTITY_INSERT switch here, so the caller must already have enabled it
			' for ProductType on this connection.
			Dim strSQL As String = "INSERT INTO [ProductType] " & _
			 "([fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
             "VALUES (@fldProductTypeID, @fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID)"

			' Runs on the caller's connection, which is left open.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30

				' The ID comes from the row, so it must be set before the call.
				scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
				scCommand.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductTypeDescription)
				scCommand.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductTypeActive)
				scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeOrder)
				scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = drRow(FieldNamefldProductTypeIsSubOp)
                scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = drRow(FieldNameProductExoGroupID)

                ' Nothing is read back; the row already holds its key.
                scCommand.ExecuteNonQuery()

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Thread aborts pass through unwrapped.
			Throw

		Catch exp As Exception
			' Other failures are wrapped with the original as InnerException.
			Throw New ApplicationException("clsDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & _
			 exp.Message, exp)

		End Try
	End Sub

	''' <summary>
	''' This method uses an existing SqlTransaction to insert a record into the ProductType table.
	''' </summary>
	''' <param name="scConnection">An open, valid SqlConnection object</param>
	''' <param name="stTransaction">A valid SqlTransaction object</param>
	''' <param name="strfldProductTypeDescription">Value to be inserted into the fldProductTypeDescription field.</param>
	''' <param name="blnfldProductTypeActive">Value to be inserted into the fldProductTypeActive field.</param>
	''' <param name="intfldProductTypeOrder">Value to be inserted into the fldProductTypeOrder field.</param>
	''' <param name="blnfldProductTypeIsSubOp">Value to be inserted into the fldProductTypeIsSubOp field.</param>
	''' <param name="intProductExoGroupID">Value to be inserted into the ProductExoGroupID field</param>
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal strfldProductTypeDescription As String, _
	 ByVal blnfldProductTypeActive As Boolean, _
     ByVal intfldProductTypeOrder As Nullable(Of Integer), _
     ByVal blnfldProductTypeIsSubOp As Nullable(Of Boolean), _
     ByVal intProductExoGroupID As Nullable(Of Integer) _
	) As Integer

		' Transactional auto-key insert: the row and its key read belong to the caller's
		' transaction, which the caller commits or rolls back.
		Try

            ' The key column is left out so the database generates it.
            Dim strSQL As String = "INSERT INTO [ProductType] " & _
              "([fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
              "VALUES (@fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID)"


			' The command is enlisted in stTransaction; SqlClient refuses to run a command on a
			' connection with a pending local transaction unless the command carries that
			' transaction.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' Description and Active are sent as passed.
				scCommand.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = strfldProductTypeDescription

				scCommand.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = blnfldProductTypeActive

				' Nothing maps to DBNull.Value, so the column stores SQL NULL.
				If intfldProductTypeOrder.HasValue = False Then
					scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = intfldProductTypeOrder
				End If

				' Sub-operation flag: Nothing gives NULL, otherwise 0 or 1.
				If blnfldProductTypeIsSubOp.HasValue = False Then
					scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = blnfldProductTypeIsSubOp
				End If

                ' ProductExoGroupID follows the same null rule.
                If intProductExoGroupID.HasValue = False Then
                    scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = intProductExoGroupID
                End If

                ' Runs inside the transaction, so the row stays uncommitted until the caller
                ' commits.
                scCommand.ExecuteNonQuery()

			End Using

			' The identity query also carries the transaction, for the same SqlClient rule and to
			' stay in the insert's session; if the caller later rolls back, the returned ID names
			' a row that no longer exists.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' CInt converts the decimal identity to the Integer result.
				Insert = CInt(scCommand.ExecuteScalar)

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Thread aborts are rethrown unwrapped; the transaction is neither committed nor
			' rolled back here.
			Throw

		Catch exp As Exception
			' Failures are wrapped and left to the caller, who decides whether to roll back.
			Throw New ApplicationException("clsDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & _
			 exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' This method uses an existing SqlTransaction to insert a record into the ProductType table.
	''' </summary>
	''' <param name="scConnection">An open, valid SqlConnection object</param>
	''' <param name="stTransaction">A valid SqlTransaction object</param>
	''' <param name="intfldProductTypeID">Value to be inserted into the fldProductTypeID field.</param>
	''' <param name="strfldProductTypeDescription">Value to be inserted into the fldProductTypeDescription field.</param>
	''' <param name="blnfldProductTypeActive">Value to be inserted into the fldProductTypeActive field.</param>
	''' <param name="intfldProductTypeOrder">Value to be inserted into the fldProductTypeOrder field.</param>
	''' <param name="blnfldProductTypeIsSubOp">Value to be inserted into the fldProductTypeIsSubOp field.</param>
	''' <param name="intProductExoGroupID">Value to be inserted into the ProductExoGroupID field</param>
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intfldProductTypeID As Integer, _
	 ByVal strfldProductTypeDescription As String, _
	 ByVal blnfldProductTypeActive As Boolean, _
     ByVal intfldProductTypeOrder As Nullable(Of Integer), _
     ByVal blnfldProductTypeIsSubOp As Nullable(Of Boolean), _
     ByVal intProductExoGroupID As Nullable(Of Integer) _
	)

		' Transactional explicit-key insert; the caller owns both the connection and the
		' transaction.
		Try

            ' There is no IDENTITY_INSERT switch, so the caller must already have enabled it for
            ' ProductType on this connection.
            Dim strSQL As String = "INSERT INTO [ProductType] " & _
              "([fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
              "VALUES (@fldProductTypeID, @fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID)"


            ' Enlisted in stTransaction so it can run while that transaction is pending.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The supplied ID is stored unchanged.
                scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID

                scCommand.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = strfldProductTypeDescription

                scCommand.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = blnfldProductTypeActive

                ' The nullable columns follow the same Nothing-to-DBNull rule.
                If intfldProductTypeOrder.HasValue = False Then
                    scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = intfldProductTypeOrder
                End If

                If blnfldProductTypeIsSubOp.HasValue = False Then
                    scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = blnfldProductTypeIsSubOp
                End If

                If intProductExoGroupID.HasValue = False Then
                    scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = intProductExoGroupID
                End If

                ' The row stays uncommitted until the caller commits the transaction.
                scCommand.ExecuteNonQuery()

            End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Thread aborts pass through unwrapped.
			Throw

		Catch exp As Exception
			' Failures are wrapped; rolling back is left to the caller.
			Throw New ApplicationException("clsDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & _
			 exp.Message, exp)

		End Try
	End Sub

#End Region

End Class
