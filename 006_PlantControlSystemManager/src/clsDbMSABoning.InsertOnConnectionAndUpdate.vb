' Writes rows to the MSABoning table with parameterised SQL. Three insert routines write all
' twenty columns, including the group ID. One update routine rewrites every other column of the
' row whose group ID matches. The inserts run on a connection the caller has already opened, and
' two of them run inside the caller's SqlTransaction; their values come either from a
' clsDrMSABoning row or from one argument per column. The update opens and closes its own
' connection from modGlobals.Connection.PcsConnectionString. Each routine builds one command,
' binds its parameters by name, executes it once, and turns any failure except a thread abort into
' an ApplicationException whose inner exception is the original error.
Option Explicit On 
Option Strict On

Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Partial Friend NotInheritable Class clsDbMSABoning

#Region "Field Name Constants"

#End Region

#Region "Insert"
    '''<summary>
    '''Insert Method. Inserts a record in table "MSABoning"
    '''</summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbMSABoning.clsDrMSABoning)
        ' The Try also covers command creation and parameter binding, so a closed connection or a
        ' bad row value surfaces as the same ApplicationException as a database error.
        Try
            ' Const is allowed here only because every FieldName member is itself a compile-time
            ' constant. The bracketed column list and the VALUES list pair up by position: the Nth
            ' column receives the Nth placeholder, so both lists must keep twenty entries in the
            ' same order.
            Const strSQL As String = "INSERT INTO [MSABoning] " _
                & "([" & clsDbMSABoning.FieldNamefldMSABoningGroupID & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMinWeight & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMaxWeight & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMAx & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupEQSRef & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupDescription & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupActive & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupNo & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupBrand & "]) " _
                & "VALUES (@fldMSABoningGroupID, @fldMSABoningGroupMCMin, @fldMSABoningGroupMCMax, @fldMSABoningGroupPHMin, @fldMSABoningGroupPHMax, @fldMSABoningGroupRFTMin, @fldMSABoningGroupRFTMax, @fldMSABoningGroupOSSMin, @fldMSABoningGroupOSSMax, @fldMSABoningGroupMinWeight, @fldMSABoningGroupMaxWeight, @fldMSABoningGroupEMAMin, @fldMSABoningGroupEMAMAx, @fldMSABoningGroupEQSRef, @fldMSABoningGroupDescription, @fldMSABoningGroupLoinTempMin, @fldMSABoningGroupLoinTempMax, @fldMSABoningGroupActive, @fldMSABoningGroupNo, @fldMSABoningGroupBrand)"

            ' CreateCommand ties the command to the caller's connection, which must already be
            ' open or ExecuteNonQuery throws. This overload sets no Transaction, so it works only
            ' while that connection has no pending SqlTransaction; SqlClient refuses a command
            ' that leaves out an active transaction.
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                ' The Using block disposes the command when the insert ends, whether or not it
                ' fails.
                cmdToExecute.CommandText = strSQL

                ' Set Command timeout
                ' ===================
                ' Reset SqlCommand timeout
                cmdToExecute.CommandTimeout = 30

                ' Add the parameters
                ' ==================
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupID, SqlDbType.Int).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupID)
                ' Each parameter name is "@" plus a FieldName constant, and that constant's value
                ' must equal the text after @ in the hand-written VALUES list. SqlClient binds by
                ' name, so the order of these Add calls does not matter, but a name that matches
                ' no placeholder leaves that placeholder unsupplied and the insert fails.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupMCMin)
                ' The value is whatever the row's Item returns for that field name. Value is an
                ' Object, so nothing is converted here; a value that cannot become the declared
                ' SqlDbType fails only when the command executes.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMax, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupMCMax)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupPHMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMax, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupPHMax)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupRFTMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMax, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupRFTMax)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupOSSMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMax, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupOSSMax)
                ' Money parameters carry at most four decimal places and a range of about plus or
                ' minus 922 trillion. A weight such as 12.34567 therefore reaches the database
                ' with four decimals, and a value outside that range raises an error at execution.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMinWeight, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupMinWeight)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMaxWeight, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupMaxWeight)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupEMAMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMAx, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupEMAMAx)
                ' Bit parameters send a Boolean True as 1 and False as 0.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEQSRef, SqlDbType.Bit).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupEQSRef)
                ' VarChar is added without a size, so SqlClient sizes the parameter from the
                ' length of the value it is given.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupDescription, SqlDbType.VarChar).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupDescription)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMax, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMax)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupActive, SqlDbType.Bit).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupActive)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupNo, SqlDbType.VarChar).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupNo)
                ' Brand is bound as Bit like EQSRef and Active, so the row's Brand value must
                ' convert to a Boolean.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupBrand, SqlDbType.Bit).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupBrand)

                ' Execute the Insert SQL
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so callers see the abort itself rather than an
            ' ApplicationException; the general Catch below would otherwise wrap it.
            Throw

        Catch ex As Exception
            ' Any other failure, such as a constraint violation reported by the server, a timeout
            ' or a failed conversion, is wrapped with the table name and the original message. The
            ' original exception stays in InnerException with the full SQL error detail.
            Throw New ApplicationException("clsDbMSABoning.Insert: Error inserting record to table ""MSABoning"": " & ex.Message, ex)

        End Try

    End Sub
    '''<summary>
    '''Insert Method. Inserts a record in table "MSABoning"
    '''</summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSABoningGroupID As Integer, ByVal decfldMSABoningGroupMCMin As Decimal, ByVal decfldMSABoningGroupMCMax As Decimal, ByVal decfldMSABoningGroupPHMin As Decimal, ByVal decfldMSABoningGroupPHMax As Decimal, ByVal decfldMSABoningGroupRFTMin As Decimal, ByVal decfldMSABoningGroupRFTMax As Decimal, ByVal decfldMSABoningGroupOSSMin As Decimal, ByVal decfldMSABoningGroupOSSMax As Decimal, ByVal decfldMSABoningGroupMinWeight As Decimal, ByVal decfldMSABoningGroupMaxWeight As Decimal, ByVal decfldMSABoningGroupEMAMin As Decimal, ByVal decfldMSABoningGroupEMAMAx As Decimal, ByVal blnfldMSABoningGroupEQSRef As Boolean, ByVal strfldMSABoningGroupDescription As String, ByVal decfldMSABoningGroupLoinTempMin As Decimal, ByVal decfldMSABoningGroupLoinTempMax As Decimal, ByVal blnfldMSABoningGroupActive As Boolean, ByVal strfldMSABoningGroupNo As String, ByVal blnfldMSABoningGroupBrand As Boolean)
        ' The values arrive as typed arguments, so Option Strict has already checked their .NET
        ' types before any SQL runs. The two strings are the only arguments that can be Nothing.
        Try
            ' The SQL text is identical in all three insert routines. A column added to the table
            ' needs the same change in each copy, in their parameter lists and in the update
            ' below.
            Const strSQL As String = "INSERT INTO [MSABoning] " _
                & "([" & clsDbMSABoning.FieldNamefldMSABoningGroupID & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMinWeight & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMaxWeight & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMAx & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupEQSRef & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupDescription & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupActive & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupNo & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupBrand & "]) " _
                & "VALUES (@fldMSABoningGroupID, @fldMSABoningGroupMCMin, @fldMSABoningGroupMCMax, @fldMSABoningGroupPHMin, @fldMSABoningGroupPHMax, @fldMSABoningGroupRFTMin, @fldMSABoningGroupRFTMax, @fldMSABoningGroupOSSMin, @fldMSABoningGroupOSSMax, @fldMSABoningGroupMinWeight, @fldMSABoningGroupMaxWeight, @fldMSABoningGroupEMAMin, @fldMSABoningGroupEMAMAx, @fldMSABoningGroupEQSRef, @fldMSABoningGroupDescription, @fldMSABoningGroupLoinTempMin, @fldMSABoningGroupLoinTempMax, @fldMSABoningGroupActive, @fldMSABoningGroupNo, @fldMSABoningGroupBrand)"

            ' The caller owns both the connection and the transaction. This routine neither opens,
            ' commits nor rolls back, so after a failure the transaction is still open and it is
            ' up to the caller to roll it back.
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                ' The transaction must be the one started on this same connection, or SqlClient
                ' rejects the command. If Nothing is passed, the insert runs outside any
                ' transaction, which works only while the connection has none pending.
                cmdToExecute.Transaction = stTransaction
                ' The command text is set after the transaction; both only need to be in place
                ' before ExecuteNonQuery.
                cmdToExecute.CommandText = strSQL

                ' Set Command timeout
                ' ===================
                ' Reset SqlCommand timeout
                cmdToExecute.CommandTimeout = 30

                ' Add the parameters
                ' ==================
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupID, SqlDbType.Int).Value = intfldMSABoningGroupID
                ' The Decimal arguments go straight into Money parameters, so the four-decimal
                ' limit and Money range described for the row-based insert apply here too.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMin, SqlDbType.Money).Value = decfldMSABoningGroupMCMin
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMax, SqlDbType.Money).Value = decfldMSABoningGroupMCMax
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMin, SqlDbType.Money).Value = decfldMSABoningGroupPHMin
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMax, SqlDbType.Money).Value = decfldMSABoningGroupPHMax
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMin, SqlDbType.Money).Value = decfldMSABoningGroupRFTMin
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMax, SqlDbType.Money).Value = decfldMSABoningGroupRFTMax
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMin, SqlDbType.Money).Value = decfldMSABoningGroupOSSMin
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMax, SqlDbType.Money).Value = decfldMSABoningGroupOSSMax
                ' Min and max values are written exactly as given. Nothing here checks that a
                ' minimum is below its maximum, so a pair such as 20 and 10 is stored as is.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMinWeight, SqlDbType.Money).Value = decfldMSABoningGroupMinWeight
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMaxWeight, SqlDbType.Money).Value = decfldMSABoningGroupMaxWeight
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMin, SqlDbType.Money).Value = decfldMSABoningGroupEMAMin
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMAx, SqlDbType.Money).Value = decfldMSABoningGroupEMAMAx
                ' A Boolean argument needs no conversion for a Bit parameter.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEQSRef, SqlDbType.Bit).Value = blnfldMSABoningGroupEQSRef
                ' If strfldMSABoningGroupDescription is Nothing, the parameter's Value is null,
                ' which SqlClient treats as a parameter that was not supplied, so the insert fails
                ' and is wrapped below.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupDescription, SqlDbType.VarChar).Value = strfldMSABoningGroupDescription
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMin, SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMin
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMax, SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMax
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupActive, SqlDbType.Bit).Value = blnfldMSABoningGroupActive
                ' The same null rule applies to strfldMSABoningGroupNo: an empty string is sent as
                ' an empty value, while Nothing makes the insert fail.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupNo, SqlDbType.VarChar).Value = strfldMSABoningGroupNo
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupBrand, SqlDbType.Bit).Value = blnfldMSABoningGroupBrand

                ' Execute the Insert SQL
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' As above, the abort passes through without being wrapped.
            Throw

        Catch ex As Exception
            ' The message begins with clsDbMSABoning.Insert, which matches this routine's name.
            ' The two InsertManualKeys routines use the same text.
            Throw New ApplicationException("clsDbMSABoning.Insert: Error inserting record to table ""MSABoning"": " & ex.Message, ex)

        End Try

    End Sub
    '''<summary>
    '''Insert Method. Inserts a record in table "MSABoning"
    '''</summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbMSABoning.clsDrMSABoning)
        ' Combines the other two inserts: values come from a clsDrMSABoning row as in the first
        ' InsertManualKeys, and the command joins the caller's transaction as in Insert.
        Try
            ' The same twenty-column statement as the other inserts; the group ID is written from
            ' the row, not generated by this routine.
            Const strSQL As String = "INSERT INTO [MSABoning] " _
                & "([" & clsDbMSABoning.FieldNamefldMSABoningGroupID & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMinWeight & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupMaxWeight & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMAx & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupEQSRef & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupDescription & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMin & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMax & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupActive & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupNo & "], [" & clsDbMSABoning.FieldNamefldMSABoningGroupBrand & "]) " _
                & "VALUES (@fldMSABoningGroupID, @fldMSABoningGroupMCMin, @fldMSABoningGroupMCMax, @fldMSABoningGroupPHMin, @fldMSABoningGroupPHMax, @fldMSABoningGroupRFTMin, @fldMSABoningGroupRFTMax, @fldMSABoningGroupOSSMin, @fldMSABoningGroupOSSMax, @fldMSABoningGroupMinWeight, @fldMSABoningGroupMaxWeight, @fldMSABoningGroupEMAMin, @fldMSABoningGroupEMAMAx, @fldMSABoningGroupEQSRef, @fldMSABoningGroupDescription, @fldMSABoningGroupLoinTempMin, @fldMSABoningGroupLoinTempMax, @fldMSABoningGroupActive, @fldMSABoningGroupNo, @fldMSABoningGroupBrand)"

            ' The connection must be open and must be the one that stTransaction belongs to.
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                ' If this assignment were removed, SqlClient would refuse the command while the
                ' caller's transaction is pending on this connection.
                cmdToExecute.Transaction = stTransaction
                ' The command text is the shared insert statement held in the constant above.
                cmdToExecute.CommandText = strSQL

                ' Set Command timeout
                ' ===================
                ' Reset SqlCommand timeout
                cmdToExecute.CommandTimeout = 30

                ' Add the parameters
                ' ==================
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupID, SqlDbType.Int).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupID)
                ' Values are read by field name from the row in the same way as the first
                ' InsertManualKeys, so a missing or mistyped field name fails inside Item before
                ' the command runs.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupMCMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMax, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupMCMax)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupPHMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMax, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupPHMax)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupRFTMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMax, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupRFTMax)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupOSSMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMax, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupOSSMax)
                ' Minimum and maximum weight are bound as Money like the other numeric limits, so
                ' they keep at most four decimal places.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMinWeight, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupMinWeight)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMaxWeight, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupMaxWeight)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupEMAMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMAx, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupEMAMAx)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEQSRef, SqlDbType.Bit).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupEQSRef)
                ' Description is read from the row as an Object, and the VarChar size is taken
                ' from whatever string it holds.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupDescription, SqlDbType.VarChar).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupDescription)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMin, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMin)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMax, SqlDbType.Money).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMax)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupActive, SqlDbType.Bit).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupActive)
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupNo, SqlDbType.VarChar).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupNo)
                ' Brand is the last parameter here, as in the other inserts, but because binding
                ' is by name its position does not matter.
                cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupBrand, SqlDbType.Bit).Value = drRow.Item(clsDbMSABoning.FieldNamefldMSABoningGroupBrand)

                ' Execute the Insert SQL
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as is, as in the other routines.
            Throw

        Catch ex As Exception
            ' The message says Insert although this routine is InsertManualKeys, so the log text
            ' alone does not tell the three insert routines apart; the stack trace of the inner
            ' exception does.
            Throw New ApplicationException("clsDbMSABoning.Insert: Error inserting record to table ""MSABoning"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region "Update"
    '''<summary>
    '''Update Method. Updates a record in table "MSABoning"
    '''</summary>
    Friend Shared Sub Update(ByVal intfldMSABoningGroupID As Integer, ByVal decfldMSABoningGroupMCMin As Decimal, ByVal decfldMSABoningGroupMCMax As Decimal, ByVal decfldMSABoningGroupPHMin As Decimal, ByVal decfldMSABoningGroupPHMax As Decimal, ByVal decfldMSABoningGroupRFTMin As Decimal, ByVal decfldMSABoningGroupRFTMax As Decimal, ByVal decfldMSABoningGroupOSSMin As Decimal, ByVal decfldMSABoningGroupOSSMax As Decimal, ByVal decfldMSABoningGroupMinWeight As Decimal, ByVal decfldMSABoningGroupMaxWeight As Decimal, ByVal decfldMSABoningGroupEMAMin As Decimal, ByVal decfldMSABoningGroupEMAMAx As Decimal, ByVal blnfldMSABoningGroupEQSRef As Boolean, ByVal strfldMSABoningGroupDescription As String, ByVal decfldMSABoningGroupLoinTempMin As Decimal, ByVal decfldMSABoningGroupLoinTempMax As Decimal, ByVal blnfldMSABoningGroupActive As Boolean, ByVal strfldMSABoningGroupNo As String, ByVal blnfldMSABoningGroupBrand As Boolean)
        ' Update takes no connection or transaction and always works on a fresh connection. It
        ' therefore cannot take part in a transaction a caller holds on another connection, and
        ' its change is kept as soon as the statement completes.
        Try
            ' SET lists nineteen columns and leaves out the group ID, so the key never changes.
            ' The WHERE clause picks the row: intfldMSABoningGroupID = 7 rewrites only the row
            ' whose group ID is 7, and a group ID with no row changes nothing.
            Const strSQL As String = "UPDATE [MSABoning] SET " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMin & "] = @fldMSABoningGroupMCMin, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMax & "] = @fldMSABoningGroupMCMax, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMin & "] = @fldMSABoningGroupPHMin, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMax & "] = @fldMSABoningGroupPHMax, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMin & "] = @fldMSABoningGroupRFTMin, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMax & "] = @fldMSABoningGroupRFTMax, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMin & "] = @fldMSABoningGroupOSSMin, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMax & "] = @fldMSABoningGroupOSSMax, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupMinWeight & "] = @fldMSABoningGroupMinWeight, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupMaxWeight & "] = @fldMSABoningGroupMaxWeight, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMin & "] = @fldMSABoningGroupEMAMin, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMAx & "] = @fldMSABoningGroupEMAMAx, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupEQSRef & "] = @fldMSABoningGroupEQSRef, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupDescription & "] = @fldMSABoningGroupDescription, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMin & "] = @fldMSABoningGroupLoinTempMin, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMax & "] = @fldMSABoningGroupLoinTempMax, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupActive & "] = @fldMSABoningGroupActive, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupNo & "] = @fldMSABoningGroupNo, " _
                & "[" & clsDbMSABoning.FieldNamefldMSABoningGroupBrand & "] = @fldMSABoningGroupBrand " _
                & "WHERE [" & clsDbMSABoning.FieldNamefldMSABoningGroupID & "] = @fldMSABoningGroupID"

            ' The Using block disposes the connection even when an exception escapes, so a failed
            ' update does not leave the connection open.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open can fail, for example when the server cannot be reached or the connection
                ' string is wrong. That error is wrapped by the Catch below like any SQL error.
                scConnection.Open()

                ' The command belongs to the connection just opened, so it needs no Transaction.
                Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                    ' The command text is the UPDATE statement built above.
                    cmdToExecute.CommandText = strSQL

                    ' Set Command timeout
                    ' ===================
                    ' Reset SqlCommand timeout
                    cmdToExecute.CommandTimeout = 30

                    ' Add the parameters
                    ' ==================
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupID, SqlDbType.Int).Value = intfldMSABoningGroupID
                    ' The group ID parameter bound just above feeds only the WHERE clause. Because
                    ' parameters bind by name, adding it before the SET values is harmless.
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMin, SqlDbType.Money).Value = decfldMSABoningGroupMCMin
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMCMax, SqlDbType.Money).Value = decfldMSABoningGroupMCMax
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMin, SqlDbType.Money).Value = decfldMSABoningGroupPHMin
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupPHMax, SqlDbType.Money).Value = decfldMSABoningGroupPHMax
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMin, SqlDbType.Money).Value = decfldMSABoningGroupRFTMin
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupRFTMax, SqlDbType.Money).Value = decfldMSABoningGroupRFTMax
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMin, SqlDbType.Money).Value = decfldMSABoningGroupOSSMin
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupOSSMax, SqlDbType.Money).Value = decfldMSABoningGroupOSSMax
                    ' Weights, like every other limit here, replace the stored value completely,
                    ' so a caller changing one column must still pass the current values of all
                    ' the others.
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMinWeight, SqlDbType.Money).Value = decfldMSABoningGroupMinWeight
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupMaxWeight, SqlDbType.Money).Value = decfldMSABoningGroupMaxWeight
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMin, SqlDbType.Money).Value = decfldMSABoningGroupEMAMin
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEMAMAx, SqlDbType.Money).Value = decfldMSABoningGroupEMAMAx
                    ' EQSRef, Active and Brand are sent as Bit values from their Boolean
                    ' arguments.
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupEQSRef, SqlDbType.Bit).Value = blnfldMSABoningGroupEQSRef
                    ' A Description of Nothing leaves this parameter without a value, so the
                    ' update fails and is wrapped below.
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupDescription, SqlDbType.VarChar).Value = strfldMSABoningGroupDescription
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMin, SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMin
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupLoinTempMax, SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMax
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupActive, SqlDbType.Bit).Value = blnfldMSABoningGroupActive
                    ' A group number of Nothing fails in the same way; an empty string is written
                    ' as an empty value.
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupNo, SqlDbType.VarChar).Value = strfldMSABoningGroupNo
                    ' Brand is the last SET column; its parameter completes the twenty names the
                    ' statement refers to.
                    cmdToExecute.Parameters.Add("@" & clsDbMSABoning.FieldNamefldMSABoningGroupBrand, SqlDbType.Bit).Value = blnfldMSABoningGroupBrand

                    ' Execute the Update SQL
                    cmdToExecute.ExecuteNonQuery()

                End Using

                ' The count of affected rows from ExecuteNonQuery is not read, so an update that
                ' matched no row returns normally. Dispose at End Using closes the connection
                ' again, which does no harm.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' As in the inserts, a thread abort passes through without being wrapped.
            Throw

        Catch ex As Exception
            ' Wraps every other failure from Open, binding or execution, and keeps the original
            ' exception as InnerException.
            Throw New ApplicationException("clsDbMSABoning.Update: Error updating record in table ""MSABoning"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

End Class
