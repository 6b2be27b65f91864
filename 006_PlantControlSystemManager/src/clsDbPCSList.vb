' Writes producer records into the PCSList table with one parameterised INSERT, offered in four
' variants. The values come either as separate arguments or from a clsDrPCSList row, and each
' variant either opens its own connection from modGlobals.Connection.PcsConnectionString or runs
' on a connection the caller supplies. The field-name constants tie column names to the row
' lookups, and the field-type constants record the SqlDbType each column is bound with. Every
' variant lets ThreadAbortException through unchanged and wraps any other failure in an
' ApplicationException that names the table. Nothing is read back, so callers learn of success
' only by the absence of an exception.
#Region " Imports "

Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Threading
Imports DatabaseUpgrade

#End Region

Partial Friend NotInheritable Class clsDbPCSList


#Region " Field Name Constants "

	''' <summary>
	''' Each constant's text must stay identical to its column name in the INSERT text, because the
	''' row-based InsertManualKeys methods use these strings to look up values in drRow.
	''' </summary>
	Public Const FieldNamefldProducerID As String = "fldProducerID"
	Public Const FieldNamefldProducerCode As String = "fldProducerCode"
	Public Const FieldNamefldProducerName As String = "fldProducerName"
	Public Const FieldNamefldProducerAddress As String = "fldProducerAddress"
	Public Const FieldNamefldProducerCity As String = "fldProducerCity"
	Public Const FieldNamefldProducerState As String = "fldProducerState"
	''' <summary>
	''' Spelled exactly as the column in the SQL text and as the @ parameter name; changing the
	''' spelling here alone would make the row lookup in InsertManualKeys miss the column.
	''' </summary>
	Public Const FieldNamefldProcucerPostcode As String = "fldProcucerPostcode"
	Public Const FieldNamefldProducerTel As String = "fldProducerTel"
	Public Const FieldNamefldProducerFax As String = "fldProducerFax"
	''' <summary>
	''' The mixed capitals are kept as written so the lookup string and the column name stay the
	''' same text.
	''' </summary>
	Public Const FieldNamefldPRoducerEmail As String = "fldPRoducerEmail"
	Public Const FieldNamefldProducerWeb As String = "fldProducerWeb"
	Public Const FieldNamefldProducerContact1 As String = "fldProducerContact1"
	Public Const FieldNamefldProducerContact2 As String = "fldProducerContact2"
	''' <summary>
	''' Paired with the Bit type below; the value-based Insert takes a plain Boolean for this
	''' column.
	''' </summary>
	Public Const FieldNamefldProducerActive As String = "fldProducerActive"
	Public Const FieldNamefldProducerABN As String = "fldProducerABN"
	Public Const FieldNamefldProducerAttacheCode As String = "fldProducerAttacheCode"

#End Region

#Region " Field Type Constants "

	''' <summary>
	''' The insert methods pass literal SqlDbType values rather than reading these constants, so a
	''' type change must be made here and in every Parameters.Add call for that column.
	''' </summary>
	Public Const FieldTypefldProducerID As SqlDbType = SqlDbType.Float
	Public Const FieldTypefldProducerCode As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProducerName As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProducerAddress As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProducerCity As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProducerState As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProcucerPostcode As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProducerTel As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProducerFax As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldPRoducerEmail As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProducerWeb As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProducerContact1 As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProducerContact2 As SqlDbType = SqlDbType.NVarChar
	''' <summary>
	''' Bit matches the Boolean argument of Insert; because that argument is not nullable, the
	''' value-based Insert always writes 0 or 1 and never NULL here.
	''' </summary>
	Public Const FieldTypefldProducerActive As SqlDbType = SqlDbType.Bit
	Public Const FieldTypefldProducerABN As SqlDbType = SqlDbType.NVarChar
	Public Const FieldTypefldProducerAttacheCode As SqlDbType = SqlDbType.NVarChar

#End Region

#Region " Shared Methods "

' ----------------------------------------------------------------------------------------------------
	Friend Shared Sub Insert(ByVal dblfldProducerID As System.Nullable(Of Double), ByVal strfldProducerCode As String, ByVal strfldProducerName As String, ByVal strfldProducerAddress As String, ByVal strfldProducerCity As String, ByVal strfldProducerState As String, ByVal strfldProcucerPostcode As String, ByVal strfldProducerTel As String, ByVal strfldProducerFax As String, ByVal strfldPRoducerEmail As String, ByVal strfldProducerWeb As String, ByVal strfldProducerContact1 As String, ByVal strfldProducerContact2 As String, ByVal blnfldProducerActive As Boolean, ByVal strfldProducerABN As String, ByVal strfldProducerAttacheCode As String)

		' Opens a fresh connection for this single insert, binds one parameter per column, and
		' disposes the connection before returning, whether the insert succeeds or throws.
		Try
			' The column list and VALUES list are in the same order, and each parameter is named
			' "@" plus its column name, so adding a column means editing both lists and adding a
			' matching Parameters.Add call.
			Const SQL As String = "INSERT INTO [PCSList] ([fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode]) VALUES (@fldProducerID, @fldProducerCode, @fldProducerName, @fldProducerAddress, @fldProducerCity, @fldProducerState, @fldProcucerPostcode, @fldProducerTel, @fldProducerFax, @fldPRoducerEmail, @fldProducerWeb, @fldProducerContact1, @fldProducerContact2, @fldProducerActive, @fldProducerABN, @fldProducerAttacheCode)"
			' Using guarantees the connection is disposed even when Open or ExecuteNonQuery
			' throws, so a failed insert does not leave a connection open.
			Using scDatabaseConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scDatabaseConnection.Open()
				Using scCommand As New SqlCommand(SQL, scDatabaseConnection)
					' 30 seconds; a statement that runs longer raises a SqlException, which the
					' general handler below wraps.
					scCommand.CommandTimeout = 30
					' A Nullable(Of Double) with no value is bound as DBNull so the column
					' receives NULL; for example, passing Nothing stores NULL, while passing 12
					' stores 12.
					If Not dblfldProducerID.HasValue Then
						scCommand.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = System.DBNull.Value
					Else
						' Assigning a Nullable that has a value to an Object property boxes the
						' underlying Double, so the parameter receives a plain Double.
						scCommand.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = dblfldProducerID
					End If
					' Only Nothing becomes NULL; an empty string is not Nothing and is stored as
					' an empty string, so "" and Nothing give different rows. The same rule
					' applies to every string argument below.
					If strfldProducerCode Is Nothing Then
						scCommand.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = strfldProducerCode
					End If
					If strfldProducerName Is Nothing Then
						scCommand.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = strfldProducerName
					End If
					If strfldProducerAddress Is Nothing Then
						scCommand.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = strfldProducerAddress
					End If
					If strfldProducerCity Is Nothing Then
						scCommand.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = strfldProducerCity
					End If
					If strfldProducerState Is Nothing Then
						scCommand.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = strfldProducerState
					End If
					' The parameter name keeps the column's own spelling so it matches the
					' placeholder in the SQL text.
					If strfldProcucerPostcode Is Nothing Then
						scCommand.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = strfldProcucerPostcode
					End If
					If strfldProducerTel Is Nothing Then
						scCommand.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = strfldProducerTel
					End If
					If strfldProducerFax Is Nothing Then
						scCommand.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = strfldProducerFax
					End If
					' Mixed capitals must match the @fldPRoducerEmail placeholder in the SQL
					' constant exactly, as written.
					If strfldPRoducerEmail Is Nothing Then
						scCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = strfldPRoducerEmail
					End If
					If strfldProducerWeb Is Nothing Then
						scCommand.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = strfldProducerWeb
					End If
					If strfldProducerContact1 Is Nothing Then
						scCommand.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = strfldProducerContact1
					End If
					If strfldProducerContact2 Is Nothing Then
						scCommand.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = strfldProducerContact2
					End If
					' No null branch is needed because a Boolean argument always has a value.
					scCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive
					If strfldProducerABN Is Nothing Then
						scCommand.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = strfldProducerABN
					End If
					If strfldProducerAttacheCode Is Nothing Then
						scCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = strfldProducerAttacheCode
					End If
					' The returned row count is ignored; a rejected insert, such as a key or
					' constraint violation, surfaces as a SqlException and goes to the general
					' handler.
					scCommand.ExecuteNonQuery()
				End Using
				' Closing before End Using is redundant with the dispose that follows, but it
				' returns the connection before the block exits on the success path.
				scDatabaseConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			' Caught before the general handler so a thread abort propagates as itself rather than
			' being wrapped in an ApplicationException.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, so the SqlException details and
			' stack remain available; the message prefix reads "Insert" in all four methods.
			Throw New ApplicationException("clsDbPCSList.Insert: Error inserting record to table ""PCSList"": " + ex.Message, ex)
		End Try

	End Sub
' ----------------------------------------------------------------------------------------------------
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrPCSList)

		' Builds the same INSERT as Insert, but takes every value from drRow using the field-name
		' constants, on a connection it opens and disposes itself.
		Try
			Const SQL As String = "INSERT INTO [PCSList] ([fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode]) VALUES (@fldProducerID, @fldProducerCode, @fldProducerName, @fldProducerAddress, @fldProducerCity, @fldProducerState, @fldProcucerPostcode, @fldProducerTel, @fldProducerFax, @fldPRoducerEmail, @fldProducerWeb, @fldProducerContact1, @fldProducerContact2, @fldProducerActive, @fldProducerABN, @fldProducerAttacheCode)"
			Using scDatabaseConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scDatabaseConnection.Open()
				Using scCommand As New SqlCommand(SQL, scDatabaseConnection)
					scCommand.CommandTimeout = 30
					' The row value is assigned without a Nothing check, so whatever the row
					' holds, including DBNull, goes to the parameter as is; SqlClient converts it
					' to Float when the command runs, and a value it cannot convert fails there.
					scCommand.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = drRow(FieldNamefldProducerID)
					' String columns from the row are passed the same way: a DBNull in the row
					' becomes NULL in the table, with no separate test as in Insert.
					scCommand.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerCode)
					scCommand.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerName)
					scCommand.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerAddress)
					scCommand.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerCity)
					scCommand.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerState)
					scCommand.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProcucerPostcode)
					scCommand.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerTel)
					scCommand.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerFax)
					scCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = drRow(FieldNamefldPRoducerEmail)
					scCommand.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerWeb)
					scCommand.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerContact1)
					scCommand.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerContact2)
					' Unlike Insert, this path can write NULL to fldProducerActive if the row
					' holds DBNull for it, since the row value is not forced to a Boolean.
					scCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
					scCommand.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerABN)
					scCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerAttacheCode)
					' One row is inserted per call; a row that breaks a table constraint raises a
					' SqlException, which is wrapped below.
					scCommand.ExecuteNonQuery()
				End Using
				' Explicit close on success, followed by disposal at End Using.
				scDatabaseConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			' Lets a thread abort pass through unwrapped, as in the other methods.
			Throw
		Catch ex As Exception
			' The message names Insert even though this is InsertManualKeys, so the inner
			' exception's stack trace, not the text, shows which variant failed.
			Throw New ApplicationException("clsDbPCSList.Insert: Error inserting record to table ""PCSList"": " + ex.Message, ex)
		End Try

	End Sub
' ----------------------------------------------------------------------------------------------------
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal dblfldProducerID As System.Nullable(Of Double), ByVal strfldProducerCode As String, ByVal strfldProducerName As String, ByVal strfldProducerAddress As String, ByVal strfldProducerCity As String, ByVal strfldProducerState As String, ByVal strfldProcucerPostcode As String, ByVal strfldProducerTel As String, ByVal strfldProducerFax As String, ByVal strfldPRoducerEmail As String, ByVal strfldProducerWeb As String, ByVal strfldProducerContact1 As String, ByVal strfldProducerContact2 As String, ByVal blnfldProducerActive As Boolean, ByVal strfldProducerABN As String, ByVal strfldProducerAttacheCode As String)

		' Runs on the caller's connection, which must already be open; the method neither opens,
		' closes nor disposes it, so one connection can serve many inserts and the caller stays
		' responsible for its lifetime.
		Try
			Const SQL As String = "INSERT INTO [PCSList] ([fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode]) VALUES (@fldProducerID, @fldProducerCode, @fldProducerName, @fldProducerAddress, @fldProducerCity, @fldProducerState, @fldProcucerPostcode, @fldProducerTel, @fldProducerFax, @fldPRoducerEmail, @fldProducerWeb, @fldProducerContact1, @fldProducerContact2, @fldProducerActive, @fldProducerABN, @fldProducerAttacheCode)"
			' Only the command is disposed here; the connection passed in stays open after the
			' method returns, even after a failure.
			Using scCommand As New SqlCommand(SQL, scConnection)
				scCommand.CommandTimeout = 30
				' Same null mapping as the first Insert: a Nullable with no value becomes DBNull,
				' and a value is bound as its Double.
				If Not dblfldProducerID.HasValue Then
					scCommand.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = dblfldProducerID
				End If
				' Nothing becomes NULL, and any other string, including "", is stored unchanged;
				' each string column below follows the same rule.
				If strfldProducerCode Is Nothing Then
					scCommand.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = strfldProducerCode
				End If
				If strfldProducerName Is Nothing Then
					scCommand.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = strfldProducerName
				End If
				If strfldProducerAddress Is Nothing Then
					scCommand.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = strfldProducerAddress
				End If
				If strfldProducerCity Is Nothing Then
					scCommand.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = strfldProducerCity
				End If
				If strfldProducerState Is Nothing Then
					scCommand.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = strfldProducerState
				End If
				' Parameter name and column spelling must match the placeholder in the SQL text
				' exactly.
				If strfldProcucerPostcode Is Nothing Then
					scCommand.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = strfldProcucerPostcode
				End If
				If strfldProducerTel Is Nothing Then
					scCommand.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = strfldProducerTel
				End If
				If strfldProducerFax Is Nothing Then
					scCommand.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = strfldProducerFax
				End If
				' The mixed capitals must match the @fldPRoducerEmail placeholder in the SQL text
				' exactly.
				If strfldPRoducerEmail Is Nothing Then
					scCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = strfldPRoducerEmail
				End If
				If strfldProducerWeb Is Nothing Then
					scCommand.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = strfldProducerWeb
				End If
				If strfldProducerContact1 Is Nothing Then
					scCommand.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = strfldProducerContact1
				End If
				If strfldProducerContact2 Is Nothing Then
					scCommand.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = strfldProducerContact2
				End If
				' Always bound as 0 or 1, because the Boolean argument cannot be Nothing.
				scCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive
				If strfldProducerABN Is Nothing Then
					scCommand.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = strfldProducerABN
				End If
				If strfldProducerAttacheCode Is Nothing Then
					scCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = strfldProducerAttacheCode
				End If
				' Fails if the caller's connection is not open; that error is wrapped like any
				' other failure.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			' Thread aborts propagate unchanged instead of being converted.
			Throw
		Catch ex As Exception
			' Wraps the failure with the table name and keeps the original exception as the inner
			' exception; the caller's connection remains open and is still the caller's to close.
			Throw New ApplicationException("clsDbPCSList.Insert: Error inserting record to table ""PCSList"": " + ex.Message, ex)
		End Try

	End Sub
' ----------------------------------------------------------------------------------------------------
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPCSList)

		' Combines the row-based binding of InsertManualKeys with the caller-owned connection of
		' the second Insert, so the connection must be open beforehand and is left open
		' afterwards.
		Try
			Const SQL As String = "INSERT INTO [PCSList] ([fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode]) VALUES (@fldProducerID, @fldProducerCode, @fldProducerName, @fldProducerAddress, @fldProducerCity, @fldProducerState, @fldProcucerPostcode, @fldProducerTel, @fldProducerFax, @fldPRoducerEmail, @fldProducerWeb, @fldProducerContact1, @fldProducerContact2, @fldProducerActive, @fldProducerABN, @fldProducerAttacheCode)"
			Using scCommand As New SqlCommand(SQL, scConnection)
				scCommand.CommandTimeout = 30
				' The value is copied from the row with no null test, so a DBNull in drRow inserts
				' NULL and conversion to Float happens when the command executes.
				scCommand.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = drRow(FieldNamefldProducerID)
				scCommand.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerCode)
				scCommand.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerName)
				scCommand.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerAddress)
				scCommand.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerCity)
				scCommand.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerState)
				scCommand.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProcucerPostcode)
				scCommand.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerTel)
				scCommand.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerFax)
				scCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = drRow(FieldNamefldPRoducerEmail)
				scCommand.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerWeb)
				scCommand.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerContact1)
				scCommand.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerContact2)
				' As in the other row-based method, a DBNull in the row reaches the Bit column as
				' NULL.
				scCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
				scCommand.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerABN)
				scCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerAttacheCode)
				' A single row is written; constraint or conversion failures arrive here as
				' exceptions from SqlClient.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			' Keeps thread aborts out of the ApplicationException wrapping below.
			Throw
		Catch ex As Exception
			' The message text is shared with the other three methods; the inner exception carries
			' the specific SqlClient error.
			Throw New ApplicationException("clsDbPCSList.Insert: Error inserting record to table ""PCSList"": " + ex.Message, ex)
		End Try

	End Sub


#End Region

End Class
