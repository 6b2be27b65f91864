' Inserts one company record into the HideCompany table over a connection the caller supplies, in
' two variants that differ in who decides the row's ID. InsertAutoKeys leaves fldHideCompanyID out
' of the INSERT so the server assigns it. It then reads the new value back with a second command
' on the same connection and writes it into the row object, so the caller's row holds the new ID
' afterwards. InsertManualKeys sends the caller's ID along with the other fields and reads nothing
' back. Both fill a fixed parameterized statement from the row through the class's FieldName
' constants, and turn any failure except a thread abort into an ApplicationException that keeps
' the original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

    ''' <summary>
    ''' Precondition: scConnection is already open and drRow holds every field named below except
    ''' the ID; on return the row's ID field holds the value the server generated. The two commands
    ''' run in sequence on one connection because the identity read depends on the session that
    ''' performed the insert. If the insert fails, the identity query never runs and the row's ID is
    ''' left untouched.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrHideCompany)
        Try
            ' The statement lists 42 columns: 13 text fields, the active flag, and 28 money fields
            ' for ten weight bands. Bands 2 to 9 each have Min, Max and Price, but bands 1 and 10
            ' have only Min and Price. SQL pairs columns with placeholders by position, while
            ' SqlClient matches parameters to placeholders by name. Adding a field therefore means
            ' editing the column list, the VALUES list and the Parameters.Add calls together; a
            ' count mismatch such as 43 columns against 42 values is rejected by the server.
            Dim nonqueryText As String = "INSERT INTO [HideCompany] (" & "[fldHideCompanyCode], " & "[fldHideCompanyName], " & "[fldHideCompanyAddress], " & "[fldHideCompanyCity], " & "[fldHideCompanyState], " & "[fldHideCompanyPostcode], " & "[fldHideCompanyTel], " & "[fldHideCompanyFax], " & "[fldHideCompanyEmail], " & "[fldHideCompanyWeb], " & "[fldHideCompanyABN], " & "[fldHideCompanyContact1], " & "[fldHideCompanyContact2], " & "[fldHideCompanyActive], " & "[fldHideCompanyWeight1Min], " & "[fldHideCompanyWeight1Price], " & "[fldHideCompanyWeight2Min], " & "[fldHideCompanyWeight2Max], " & "[fldHideCompanyWeight2Price], " & "[fldHideCompanyWeight3Min], " & "[fldHideCompanyWeight3Max], " & "[fldHideCompanyWeight3Price], " & "[fldHideCompanyWeight4Min], " & "[fldHideCompanyWeight4Max], " & "[fldHideCompanyWeight4Price], " & "[fldHideCompanyWeight5Min], " & "[fldHideCompanyWeight5Max], " & "[fldHideCompanyWeight5Price], " & "[fldHideCompanyWeight6Min], " & "[fldHideCompanyWeight6Max], " & "[fldHideCompanyWeight6Price], " & "[fldHideCompanyWeight7Min], " & "[fldHideCompanyWeight7Max], " & "[fldHideCompanyWeight7Price], " & "[fldHideCompanyWeight8Min], " & "[fldHideCompanyWeight8Max], " & "[fldHideCompanyWeight8Price], " & "[fldHideCompanyWeight9Min], " & "[fldHideCompanyWeight9Max], " & "[fldHideCompanyWeight9Price], " & "[fldHideCompanyWeight10Min], " & "[fldHideCompanyWeight10Price]" & ") VALUES (" & "@fldHideCompanyCode, " & "@fldHideCompanyName, " & "@fldHideCompanyAddress, " & "@fldHideCompanyCity, " & "@fldHideCompanyState, " & "@fldHideCompanyPostcode, " & "@fldHideCompanyTel, " & "@fldHideCompanyFax, " & "@fldHideCompanyEmail, " & "@fldHideCompanyWeb, " & "@fldHideCompanyABN, " & "@fldHideCompanyContact1, " & "@fldHideCompanyContact2, " & "@fldHideCompanyActive, " & "@fldHideCompanyWeight1Min, " & "@fldHideCompanyWeight1Price, " & "@fldHideCompanyWeight2Min, " & "@fldHideCompanyWeight2Max, " & "@fldHideCompanyWeight2Price, " & "@fldHideCompanyWeight3Min, " & "@fldHideCompanyWeight3Max, " & "@fldHideCompanyWeight3Price, " & "@fldHideCompanyWeight4Min, " & "@fldHideCompanyWeight4Max, " & "@fldHideCompanyWeight4Price, " & "@fldHideCompanyWeight5Min, " & "@fldHideCompanyWeight5Max, " & "@fldHideCompanyWeight5Price, " & "@fldHideCompanyWeight6Min, " & "@fldHideCompanyWeight6Max, " & "@fldHideCompanyWeight6Price, " & "@fldHideCompanyWeight7Min, " & "@fldHideCompanyWeight7Max, " & "@fldHideCompanyWeight7Price, " & "@fldHideCompanyWeight8Min, " & "@fldHideCompanyWeight8Max, " & "@fldHideCompanyWeight8Price, " & "@fldHideCompanyWeight9Min, " & "@fldHideCompanyWeight9Max, " & "@fldHideCompanyWeight9Price, " & "@fldHideCompanyWeight10Min, " & "@fldHideCompanyWeight10Price" & ")"
            ' Using disposes the command but not the connection, which stays open for the identity
            ' query below and for the caller. The command has no Transaction set, so if the caller
            ' has begun a SqlTransaction on this connection, SqlClient refuses to execute it.
            Using nonqueryCommand = New SqlCommand(nonqueryText, scConnection)
                ' The timeout is in seconds; a statement still running after 30 seconds raises a
                ' SqlException, which the generic handler below wraps.
                nonqueryCommand.CommandTimeout = 30
                ' Each value is taken from the row by its field-name constant and handed over
                ' untyped. SqlClient converts it to the declared SqlDbType only at
                ' ExecuteNonQuery, so a value that can't convert fails there, not here. VarChar
                ' parameters are given no size, so SqlClient sizes each one from its value; text
                ' longer than the column fails at the server rather than being cut here.
                nonqueryCommand.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCode)
                nonqueryCommand.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyName)
                nonqueryCommand.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyAddress)
                nonqueryCommand.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCity)
                nonqueryCommand.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyState)
                nonqueryCommand.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyPostcode)
                nonqueryCommand.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyTel)
                nonqueryCommand.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyFax)
                nonqueryCommand.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyEmail)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyWeb)
                nonqueryCommand.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyABN)
                nonqueryCommand.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact1)
                nonqueryCommand.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact2)
                ' Bit column: a Boolean True is sent as 1 and False as 0.
                nonqueryCommand.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = drRow(FieldNamefldHideCompanyActive)
                ' All 28 weight fields are sent as money, which stores four decimal places in a
                ' fixed range; a value outside that range fails the insert.
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Price)
                ' The affected row count is discarded; success is judged only by the absence of an
                ' exception.
                nonqueryCommand.ExecuteNonQuery()
            End Using

            ' @@Identity gives the last identity value created in this connection's session, in
            ' any scope. It must therefore run on the same connection straight after the insert,
            ' with no other insert on that connection in between; run on another connection it
            ' would not see this insert at all.
            Using identityCommand As New SqlCommand("SELECT @@Identity", scConnection)
                identityCommand.CommandTimeout = 30
                ' ExecuteScalar returns the first column of the first row as an Object, a Decimal
                ' for @@Identity, and it is handed to the row's ID field without conversion here.
                ' Writing it back lets the caller use the new key after this method returns, for
                ' example to insert child records.
                drRow(FieldNamefldHideCompanyID) = identityCommand.ExecuteScalar
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Caught first and rethrown with Throw so a thread abort passes up unwrapped with its
            ' stack trace, instead of being turned into an ApplicationException by the handler
            ' below.
            Throw
        Catch ex As Exception
            ' Every other failure, such as a closed connection, a timeout, or a conversion or
            ' constraint error from either command, is wrapped with the method and table name. The
            ' original exception stays available as InnerException for its details.
            Throw New ApplicationException("clsDbHideCompany.InsertAutoKeys: Error inserting record to table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same precondition as InsertAutoKeys, and drRow must also hold the ID to store. Nothing is
    ''' read back, so the row's ID after the call is exactly the value the caller supplied. If
    ''' fldHideCompanyID is an identity column, SQL Server accepts an explicit value only while
    ''' IDENTITY_INSERT is ON for HideCompany in this session. The caller must set that on this same
    ''' connection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrHideCompany)
        Try
            ' Same column list and placeholders as InsertAutoKeys with fldHideCompanyID put first,
            ' 43 in all; the two statements must be kept in step when a field is added or renamed.
            Dim nonqueryText As String = "INSERT INTO [HideCompany] (" & "[fldHideCompanyID], " & "[fldHideCompanyCode], " & "[fldHideCompanyName], " & "[fldHideCompanyAddress], " & "[fldHideCompanyCity], " & "[fldHideCompanyState], " & "[fldHideCompanyPostcode], " & "[fldHideCompanyTel], " & "[fldHideCompanyFax], " & "[fldHideCompanyEmail], " & "[fldHideCompanyWeb], " & "[fldHideCompanyABN], " & "[fldHideCompanyContact1], " & "[fldHideCompanyContact2], " & "[fldHideCompanyActive], " & "[fldHideCompanyWeight1Min], " & "[fldHideCompanyWeight1Price], " & "[fldHideCompanyWeight2Min], " & "[fldHideCompanyWeight2Max], " & "[fldHideCompanyWeight2Price], " & "[fldHideCompanyWeight3Min], " & "[fldHideCompanyWeight3Max], " & "[fldHideCompanyWeight3Price], " & "[fldHideCompanyWeight4Min], " & "[fldHideCompanyWeight4Max], " & "[fldHideCompanyWeight4Price], " & "[fldHideCompanyWeight5Min], " & "[fldHideCompanyWeight5Max], " & "[fldHideCompanyWeight5Price], " & "[fldHideCompanyWeight6Min], " & "[fldHideCompanyWeight6Max], " & "[fldHideCompanyWeight6Price], " & "[fldHideCompanyWeight7Min], " & "[fldHideCompanyWeight7Max], " & "[fldHideCompanyWeight7Price], " & "[fldHideCompanyWeight8Min], " & "[fldHideCompanyWeight8Max], " & "[fldHideCompanyWeight8Price], " & "[fldHideCompanyWeight9Min], " & "[fldHideCompanyWeight9Max], " & "[fldHideCompanyWeight9Price], " & "[fldHideCompanyWeight10Min], " & "[fldHideCompanyWeight10Price]" & ") VALUES (" & "@fldHideCompanyID, " & "@fldHideCompanyCode, " & "@fldHideCompanyName, " & "@fldHideCompanyAddress, " & "@fldHideCompanyCity, " & "@fldHideCompanyState, " & "@fldHideCompanyPostcode, " & "@fldHideCompanyTel, " & "@fldHideCompanyFax, " & "@fldHideCompanyEmail, " & "@fldHideCompanyWeb, " & "@fldHideCompanyABN, " & "@fldHideCompanyContact1, " & "@fldHideCompanyContact2, " & "@fldHideCompanyActive, " & "@fldHideCompanyWeight1Min, " & "@fldHideCompanyWeight1Price, " & "@fldHideCompanyWeight2Min, " & "@fldHideCompanyWeight2Max, " & "@fldHideCompanyWeight2Price, " & "@fldHideCompanyWeight3Min, " & "@fldHideCompanyWeight3Max, " & "@fldHideCompanyWeight3Price, " & "@fldHideCompanyWeight4Min, " & "@fldHideCompanyWeight4Max, " & "@fldHideCompanyWeight4Price, " & "@fldHideCompanyWeight5Min, " & "@fldHideCompanyWeight5Max, " & "@fldHideCompanyWeight5Price, " & "@fldHideCompanyWeight6Min, " & "@fldHideCompanyWeight6Max, " & "@fldHideCompanyWeight6Price, " & "@fldHideCompanyWeight7Min, " & "@fldHideCompanyWeight7Max, " & "@fldHideCompanyWeight7Price, " & "@fldHideCompanyWeight8Min, " & "@fldHideCompanyWeight8Max, " & "@fldHideCompanyWeight8Price, " & "@fldHideCompanyWeight9Min, " & "@fldHideCompanyWeight9Max, " & "@fldHideCompanyWeight9Price, " & "@fldHideCompanyWeight10Min, " & "@fldHideCompanyWeight10Price" & ")"
            Using nonqueryCommand = New SqlCommand(nonqueryText, scConnection)
                nonqueryCommand.CommandTimeout = 30
                ' The ID goes as BigInt, a 64-bit integer, so the row's ID value must convert to
                ' Int64. If the column is a key, an ID already present in the table makes the
                ' insert fail with a constraint error.
                nonqueryCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldHideCompanyID)
                nonqueryCommand.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCode)
                nonqueryCommand.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyName)
                nonqueryCommand.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyAddress)
                nonqueryCommand.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCity)
                nonqueryCommand.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyState)
                nonqueryCommand.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyPostcode)
                nonqueryCommand.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyTel)
                nonqueryCommand.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyFax)
                nonqueryCommand.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyEmail)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyWeb)
                nonqueryCommand.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyABN)
                nonqueryCommand.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact1)
                nonqueryCommand.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact2)
                nonqueryCommand.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = drRow(FieldNamefldHideCompanyActive)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Max)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Price)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Min)
                nonqueryCommand.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Price)
                ' As above, only an exception signals failure; the affected row count is not
                ' checked.
                nonqueryCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Same thread-abort passthrough as in InsertAutoKeys.
            Throw
        Catch ex As Exception
            ' The message prefix reads clsDbHideCompany.Insert, not InsertManualKeys, so log
            ' searches for this method's failures must use that text.
            Throw New ApplicationException("clsDbHideCompany.Insert: Error inserting record to table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub
End Class
