' Writes new rows to the KillDestination table in SQL Server through parameterised INSERT
' statements, with every variant binding the same fourteen data columns and two variants also
' binding the key column. The public constants pair each column name with its SqlDbType, and the
' row-based methods use the name constants to read values out of a clsDrKillDestination by column.
' Variants that let the database assign the key follow the INSERT with SELECT @@Identity on the
' same connection, then either return that value or write it back into the row. Variants that are
' given the key send it explicitly and read nothing back. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException whose
' message starts with the method's name constant and whose inner exception is the original.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbKillDestination
	''' <summary>
	''' Column name and SQL type constants come in pairs, one pair per KillDestination column. The
	''' name constants also serve as keys into clsDrKillDestination in InsertAutoKeys and
	''' InsertManualKeys. The SQL text spells the same names out literally, so renaming a column
	''' means changing both the constant and every statement.
	''' </summary>
	Public Const FieldNamefldKillDestinationID  As String = "fldKillDestinationID"
	''' <summary>
	''' The key column is BigInt, which matches the Long taken by the explicit-key Insert and the
	''' Long returned by the identity-reading Insert overloads.
	''' </summary>
	Public Const FieldTypefldKillDestinationID  As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldKillDestinationCode  As String = "fldKillDestinationCode"
	Public Const FieldTypefldKillDestinationCode  As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationName  As String = "fldKillDestinationName"
	Public Const FieldTypefldKillDestinationName  As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationAddress  As String = "fldKillDestinationAddress"
	Public Const FieldTypefldKillDestinationAddress  As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationCity  As String = "fldKillDestinationCity"
	Public Const FieldTypefldKillDestinationCity  As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationState As String = "fldKillDestinationState"
	Public Const FieldTypefldKillDestinationState As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationPostcode  As String = "fldKillDestinationPostcode"
	Public Const FieldTypefldKillDestinationPostcode  As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationTel   As String = "fldKillDestinationTel"
	Public Const FieldTypefldKillDestinationTel   As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationActive  As String = "fldKillDestinationActive"
	''' <summary>
	''' Active is the only Bit column, and a Boolean bound to it reaches the server as 1 for True
	''' and 0 for False.
	''' </summary>
	Public Const FieldTypefldKillDestinationActive  As SqlDbType = SqlDbType.Bit
	Public Const FieldNamefldKillDestinationFax   As String = "fldKillDestinationFax"
	Public Const FieldTypefldKillDestinationFax   As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationEmail As String = "fldKillDestinationEmail"
	Public Const FieldTypefldKillDestinationEmail As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationWeb   As String = "fldKillDestinationWeb"
	Public Const FieldTypefldKillDestinationWeb   As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationABN   As String = "fldKillDestinationABN"
	Public Const FieldTypefldKillDestinationABN   As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationContact1  As String = "fldKillDestinationContact1"
	Public Const FieldTypefldKillDestinationContact1  As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldKillDestinationContact2  As String = "fldKillDestinationContact2"
	Public Const FieldTypefldKillDestinationContact2  As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Inserts a row from plain arguments on a connection it opens itself and returns the key the
    ''' database assigned. The ID column is left out of the column list so that the server generates
    ''' it.
    ''' </summary>
    Friend Shared Function Insert(strfldKillDestinationCode As String, strfldKillDestinationName As String, strfldKillDestinationAddress As String, strfldKillDestinationCity As String, strfldKillDestinationState As String, strfldKillDestinationPostcode As String, strfldKillDestinationTel As String, blnfldKillDestinationActive As Boolean, strfldKillDestinationFax As String, strfldKillDestinationEmail As String, strfldKillDestinationWeb As String, strfldKillDestinationABN As String, strfldKillDestinationContact1 As String, strfldKillDestinationContact2 As String) As Long

        Const conSubName As String = "clsDbKillDestination.Insert"
        Dim lngIdentity As Long

        Try
            ' Each parameter name is the column name with an @ prefix. The column list and the
            ' VALUES list must stay in the same order because SQL Server pairs them by position,
            ' not by name.
            Dim strSQL As String = "INSERT INTO [KillDestination] ([fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) VALUES (@fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"
            ' The connection string comes from Connection.PcsConnectionString. The Using blocks
            ' dispose the command and the connection even when an exception leaves the block
            ' early.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The 30-second timeout applies to each command separately, so the INSERT and
                    ' the identity query each get their own 30 seconds.
                    scCommand.CommandTimeout = 30
                    ' VarChar parameters are added without a size, so SqlClient sizes each one
                    ' from the string it is given rather than from the column definition.
                    scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = strfldKillDestinationCode
                    scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = strfldKillDestinationName
                    scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = strfldKillDestinationAddress
                    scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = strfldKillDestinationCity
                    scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = strfldKillDestinationState
                    scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = strfldKillDestinationPostcode
                    scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = strfldKillDestinationTel
                    scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = blnfldKillDestinationActive
                    scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = strfldKillDestinationFax
                    scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = strfldKillDestinationEmail
                    scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = strfldKillDestinationWeb
                    scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = strfldKillDestinationABN
                    scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = strfldKillDestinationContact1
                    scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = strfldKillDestinationContact2

                    ' The rows-affected count returned by ExecuteNonQuery is not checked. A server
                    ' error surfaces as a SqlException and lands in the generic catch below.
                    scCommand.ExecuteNonQuery()
                End Using

                ' @@Identity is scoped to the session, so it must run on the same open connection
                ' as the INSERT; on a fresh connection it would return NULL. It gives the last
                ' identity generated in that session on any table, so an identity insert made by a
                ' trigger on KillDestination would be the value read. For example, if the last key
                ' issued was 41 with an increment of 1, the new row gets 42 and 42 is returned.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' ExecuteScalar returns @@Identity as a Decimal, which CLng converts to Long.
                    ' If it came back as DBNull, CLng would throw and the catch below would wrap
                    ' the error.
                    lngIdentity = CLng(scCommand.ExecuteScalar)
                End Using
                ' This explicit Close runs just before the Using ends. Disposal would close the
                ' connection anyway, so it does not change behaviour.
                scConnection.Close()
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as is, so it is not hidden inside an
            ' ApplicationException. The runtime would re-raise it at the end of the catch
            ' regardless.
            Throw
        Catch ex As Exception
			' All other errors, including SQL and conversion failures, become an
			' ApplicationException whose message is conSubName, the table name and the inner
			' message. The original exception is kept as InnerException for callers that need
			' details such as the SQL error number.
			Throw New System.ApplicationException(conSubName & ": Error inserting record to table ""KillDestination"": " & ex.Message, ex)
        End Try

        ' This line is reached only when both commands succeeded, so the value returned is always
        ' the identity read back, never the initial zero.
        Return lngIdentity

    End Function

    ''' <summary>
    ''' Inserts a row whose key the caller supplies and reads nothing back. No SET IDENTITY_INSERT
    ''' is issued, so the explicit value is sent as is and the server's rules for that column decide
    ''' whether it is accepted.
    ''' </summary>
    Friend Shared Sub Insert(lngfldKillDestinationID As Long, strfldKillDestinationCode As String, strfldKillDestinationName As String, strfldKillDestinationAddress As String, strfldKillDestinationCity As String, strfldKillDestinationState As String, strfldKillDestinationPostcode As String, strfldKillDestinationTel As String, blnfldKillDestinationActive As Boolean, strfldKillDestinationFax As String, strfldKillDestinationEmail As String, strfldKillDestinationWeb As String, strfldKillDestinationABN As String, strfldKillDestinationContact1 As String, strfldKillDestinationContact2 As String)

        Const conSubName As String = "clsDbKillDestination.Insert"

        Try
            Dim strSQL As String = "INSERT INTO [KillDestination] ([fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) VALUES (@fldKillDestinationID, @fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is bound as BigInt from the Long argument. It sits first because
                    ' fldKillDestinationID leads the column list.
                    scCommand.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
                    scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = strfldKillDestinationCode
                    scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = strfldKillDestinationName
                    scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = strfldKillDestinationAddress
                    scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = strfldKillDestinationCity
                    scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = strfldKillDestinationState
                    scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = strfldKillDestinationPostcode
                    scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = strfldKillDestinationTel
                    scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = blnfldKillDestinationActive
                    scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = strfldKillDestinationFax
                    scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = strfldKillDestinationEmail
                    scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = strfldKillDestinationWeb
                    scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = strfldKillDestinationABN
                    scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = strfldKillDestinationContact1
                    scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = strfldKillDestinationContact2

                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message uses the same prefix as the function overload, so the message alone
            ' does not say which Insert overload failed.
            Throw New System.ApplicationException(conSubName & ": Error inserting record to table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Performs the same insert as the first Insert function, but takes its values from a
    ''' clsDrKillDestination indexed by the FieldName constants. It stores the generated key back
    ''' into the row's ID column instead of returning it, so the caller must pass a row whose ID
    ''' column can be written.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(drRow as clsDbKillDestination.clsDrKillDestination)

        Const conSubName As String = "clsDbKillDestination.InsertAutoKeys"

        Try
			Dim strSQL As String = "INSERT INTO [KillDestination] ([fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) VALUES (@fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Row values are bound exactly as the row's indexer returns them, with no
                    ' conversion. A DBNull in the row is therefore sent as SQL NULL, and a value
                    ' of an unsuitable type fails only when the command executes.
                    scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCode)
                    scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationName)
                    scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationAddress)
                    scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationCity)
                    scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationState)
                    scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationPostcode)
                    scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationTel)
                    scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = drrow(FieldNamefldKillDestinationActive)
                    scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationFax)
                    scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationEmail)
                    scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationWeb)
                    scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationABN)
                    scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationContact1)
                    scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationContact2)

                    scCommand.ExecuteNonQuery()
                End Using

                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' The scalar is assigned without CLng, so the row's own column handling
                    ' decides how the Decimal @@Identity value is stored. Because the same
                    ' connection ran the INSERT, the value is the identity generated in this
                    ' session.
                    drRow(FieldNamefldKillDestinationID) = scCommand.ExecuteScalar()
                End Using
                scConnection.Close()
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException(conSubName & ": Error inserting record to table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Inserts a row entirely from a clsDrKillDestination, including the ID value the row already
    ''' holds, and writes nothing back to the row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow as clsDbKillDestination.clsDrKillDestination)

        ' This method uses the same name constant as the Insert overloads, so its errors are
        ' reported under "clsDbKillDestination.Insert" rather than under its own name.
        Const conSubName As String = "clsDbKillDestination.Insert"

        Try
			Dim strSQL As String = "INSERT INTO [KillDestination] ([fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) VALUES (@fldKillDestinationID, @fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID is read from the row like every other column, so a DBNull there is
                    ' sent as NULL for the key column.
                    scCommand.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDestinationID)
                    scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCode)
                    scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationName)
                    scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationAddress)
                    scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationCity)
                    scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationState)
                    scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationPostcode)
                    scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationTel)
                    scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = drrow(FieldNamefldKillDestinationActive)
                    scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationFax)
                    scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationEmail)
                    scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationWeb)
                    scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationABN)
                    scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationContact1)
                    scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = drrow(FieldNamefldKillDestinationContact2)

                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException(conSubName & ": Error inserting record to table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Sub

    '*** Begin Sub-Routine to INSERT a Record using an already open SqlConnection ***********************************************************************************************************************************
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, strfldKillDestinationCode As String, strfldKillDestinationName As String, strfldKillDestinationAddress As String, strfldKillDestinationCity As String, strfldKillDestinationState As String, strfldKillDestinationPostcode As String, strfldKillDestinationTel As String, blnfldKillDestinationActive As Boolean, strfldKillDestinationFax As String, strfldKillDestinationEmail As String, strfldKillDestinationWeb As String, strfldKillDestinationABN As String, strfldKillDestinationContact1 As String, strfldKillDestinationContact2 As String) As Long

        ' Performs the same insert and identity read as the first Insert function, but on a
        ' connection the caller passes in and owns. The connection must already be open, and this
        ' method neither opens, closes nor disposes it. Because @@Identity is read on that
        ' connection, several inserts can share one session and each still gets its own key,
        ' provided no other statement runs on the connection between the INSERT and the SELECT.
        Const conSubName As String = "clsDbKillDestination.Insert"
        Dim lngIdentity As Long

        Try
			Dim strSQL As String = "INSERT INTO [KillDestination] ([fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) VALUES (@fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"
			' Only the commands are created and disposed here. The connection outlives the method
			' and stays open on both success and failure.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = strfldKillDestinationCode
				scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = strfldKillDestinationName
				scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = strfldKillDestinationAddress
				scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = strfldKillDestinationCity
				scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = strfldKillDestinationState
				scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = strfldKillDestinationPostcode
				scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = strfldKillDestinationTel
				scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = blnfldKillDestinationActive
				scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = strfldKillDestinationFax
				scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = strfldKillDestinationEmail
				scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = strfldKillDestinationWeb
				scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = strfldKillDestinationABN
				scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = strfldKillDestinationContact1
				scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = strfldKillDestinationContact2

				scCommand.ExecuteNonQuery()
			End Using

			' The SELECT runs straight after the INSERT on the passed connection. Any
			' identity-generating statement run in between on that connection would change the
			' value read.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				lngIdentity = CLng(scCommand.ExecuteScalar)
			End Using
		Catch Threadex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' After a failure the passed connection is left as the caller gave it, open for reuse
			' or closing.
			Throw New System.ApplicationException(conSubName & ": Error inserting record to table ""KillDestination"": " & ex.Message, ex)
		End Try

		' Returns the generated key, and only after both commands have succeeded.
		Return lngIdentity

	End Function
	'*** End Sub-Routine to INSERT a Record using an already open SqlConnection *************************************************************************************************************************************

End Class
