' Writes one row to the MSABoning table in SQL Server through a parameterized INSERT. The INSERT
' always names all twenty columns, including the group ID, so no column is left to a table
' default. Three entry points share the same statement text. One takes every value as a typed
' argument and opens its own connection from Connection.PcsConnectionString. One reads the values
' out of a clsDrMSABoning row by the column-name constants below. One takes the typed arguments
' but runs on a connection the caller has already opened. Each failure except a thread abort
' reaches the caller as an ApplicationException wrapping the original error, which stays available
' as InnerException.
Partial Friend NotInheritable Class clsDbMSABoning

#Region "Fields"

    ''' <summary>
    ''' Each column has a name constant and a SqlDbType constant. InsertManualKeys passes the name
    ''' constant as the key to the row indexer. The Insert methods hard-code their SqlDbType values
    ''' in the Add calls instead of reading these FieldType constants, so editing a FieldType here
    ''' changes no insert.
    ''' </summary>
    Public Const FieldNamefldMSABoningGroupID As String = "fldMSABoningGroupID"
    Public Const FieldTypefldMSABoningGroupID As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSABoningGroupMCMin As String = "fldMSABoningGroupMCMin"
    ''' <summary>
    ''' Money keeps four decimal places within a fixed range of roughly plus or minus 922 trillion.
    ''' Every limit and weight column below uses it, so a Decimal outside that range is rejected
    ''' when the command executes, not when the parameter value is assigned.
    ''' </summary>
    Public Const FieldTypefldMSABoningGroupMCMin As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupMCMax As String = "fldMSABoningGroupMCMax"
    Public Const FieldTypefldMSABoningGroupMCMax As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupPHMin As String = "fldMSABoningGroupPHMin"
    Public Const FieldTypefldMSABoningGroupPHMin As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupPHMax As String = "fldMSABoningGroupPHMax"
    Public Const FieldTypefldMSABoningGroupPHMax As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupRFTMin As String = "fldMSABoningGroupRFTMin"
    Public Const FieldTypefldMSABoningGroupRFTMin As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupRFTMax As String = "fldMSABoningGroupRFTMax"
    Public Const FieldTypefldMSABoningGroupRFTMax As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupOSSMin As String = "fldMSABoningGroupOSSMin"
    Public Const FieldTypefldMSABoningGroupOSSMin As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupOSSMax As String = "fldMSABoningGroupOSSMax"
    Public Const FieldTypefldMSABoningGroupOSSMax As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupMinWeight As String = "fldMSABoningGroupMinWeight"
    Public Const FieldTypefldMSABoningGroupMinWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupMaxWeight As String = "fldMSABoningGroupMaxWeight"
    Public Const FieldTypefldMSABoningGroupMaxWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupEMAMin As String = "fldMSABoningGroupEMAMin"
    Public Const FieldTypefldMSABoningGroupEMAMin As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupEMAMAx As String = "fldMSABoningGroupEMAMAx"
    Public Const FieldTypefldMSABoningGroupEMAMAx As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupEQSRef As String = "fldMSABoningGroupEQSRef"
    ''' <summary>
    ''' Bit columns take the Boolean arguments directly: True is stored as 1 and False as 0.
    ''' </summary>
    Public Const FieldTypefldMSABoningGroupEQSRef As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldMSABoningGroupDescription As String = "fldMSABoningGroupDescription"
    ''' <summary>
    ''' VarChar is declared without a size here and in every Add call, so SqlClient sizes each
    ''' string parameter from the length of the value it is given.
    ''' </summary>
    Public Const FieldTypefldMSABoningGroupDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldMSABoningGroupLoinTempMin As String = "fldMSABoningGroupLoinTempMin"
    Public Const FieldTypefldMSABoningGroupLoinTempMin As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupLoinTempMax As String = "fldMSABoningGroupLoinTempMax"
    Public Const FieldTypefldMSABoningGroupLoinTempMax As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldMSABoningGroupActive As String = "fldMSABoningGroupActive"
    Public Const FieldTypefldMSABoningGroupActive As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldMSABoningGroupNo As String = "fldMSABoningGroupNo"
    ''' <summary>
    ''' The group number is stored as VarChar, so the database compares and sorts it as text, unlike
    ''' the integer fldMSABoningGroupID.
    ''' </summary>
    Public Const FieldTypefldMSABoningGroupNo As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldMSABoningGroupBrand As String = "fldMSABoningGroupBrand"
    Public Const FieldTypefldMSABoningGroupBrand As SqlDbType = SqlDbType.Bit

#End Region 'Fields

    ''' <summary>
    ''' Inserts one row from explicit values, opening and closing its own connection for this single
    ''' statement. The INSERT commits on its own in autocommit mode, so nothing the caller did
    ''' before or after is rolled back with it. The caller chooses the group ID; nothing here
    ''' generates or checks it.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intfldMSABoningGroupID As Integer, _
        ByVal decfldMSABoningGroupMCMin As Decimal, _
        ByVal decfldMSABoningGroupMCMax As Decimal, _
        ByVal decfldMSABoningGroupPHMin As Decimal, _
        ByVal decfldMSABoningGroupPHMax As Decimal, _
        ByVal decfldMSABoningGroupRFTMin As Decimal, _
        ByVal decfldMSABoningGroupRFTMax As Decimal, _
        ByVal decfldMSABoningGroupOSSMin As Decimal, _
        ByVal decfldMSABoningGroupOSSMax As Decimal, _
        ByVal decfldMSABoningGroupMinWeight As Decimal, _
        ByVal decfldMSABoningGroupMaxWeight As Decimal, _
        ByVal decfldMSABoningGroupEMAMin As Decimal, _
        ByVal decfldMSABoningGroupEMAMAx As Decimal, _
        ByVal blnfldMSABoningGroupEQSRef As Boolean, _
        ByVal strfldMSABoningGroupDescription As String, _
        ByVal decfldMSABoningGroupLoinTempMin As Decimal, _
        ByVal decfldMSABoningGroupLoinTempMax As Decimal, _
        ByVal blnfldMSABoningGroupActive As Boolean, _
        ByVal strfldMSABoningGroupNo As String, _
        ByVal blnfldMSABoningGroupBrand As Boolean)
        ' Opening the connection sits inside the Try as well, so a bad connection string or an
        ' unreachable server is wrapped the same way as a failed INSERT.
        Try

            ' Placeholders are named after the columns. SqlClient matches parameters to
            ' placeholders by name in a text command, so the Add calls may be reordered, but each
            ' parameter name must equal its placeholder character for character.
            Const SQL_STATEMENT As String = _
                "INSERT INTO [MSABoning] " & _
                    "([fldMSABoningGroupID], " & _
                    "[fldMSABoningGroupMCMin], " & _
                    "[fldMSABoningGroupMCMax], " & _
                    "[fldMSABoningGroupPHMin], " & _
                    "[fldMSABoningGroupPHMax], " & _
                    "[fldMSABoningGroupRFTMin], " & _
                    "[fldMSABoningGroupRFTMax], " & _
                    "[fldMSABoningGroupOSSMin], " & _
                    "[fldMSABoningGroupOSSMax], " & _
                    "[fldMSABoningGroupMinWeight], " & _
                    "[fldMSABoningGroupMaxWeight], " & _
                    "[fldMSABoningGroupEMAMin], " & _
                    "[fldMSABoningGroupEMAMAx], " & _
                    "[fldMSABoningGroupEQSRef], " & _
                    "[fldMSABoningGroupDescription], " & _
                    "[fldMSABoningGroupLoinTempMin], " & _
                    "[fldMSABoningGroupLoinTempMax], " & _
                    "[fldMSABoningGroupActive], " & _
                    "[fldMSABoningGroupNo], " & _
                    "[fldMSABoningGroupBrand]) " & _
                "VALUES " & _
                    "(@fldMSABoningGroupID, " & _
                    "@fldMSABoningGroupMCMin, " & _
                    "@fldMSABoningGroupMCMax, " & _
                    "@fldMSABoningGroupPHMin, " & _
                    "@fldMSABoningGroupPHMax, " & _
                    "@fldMSABoningGroupRFTMin, " & _
                    "@fldMSABoningGroupRFTMax, " & _
                    "@fldMSABoningGroupOSSMin, " & _
                    "@fldMSABoningGroupOSSMax, " & _
                    "@fldMSABoningGroupMinWeight, " & _
                    "@fldMSABoningGroupMaxWeight, " & _
                    "@fldMSABoningGroupEMAMin, " & _
                    "@fldMSABoningGroupEMAMAx, " & _
                    "@fldMSABoningGroupEQSRef, " & _
                    "@fldMSABoningGroupDescription, " & _
                    "@fldMSABoningGroupLoinTempMin, " & _
                    "@fldMSABoningGroupLoinTempMax, " & _
                    "@fldMSABoningGroupActive, " & _
                    "@fldMSABoningGroupNo, " & _
                    "@fldMSABoningGroupBrand)"

            Using scSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' ExecuteNonQuery needs an open connection, so the connection is opened before the
                ' command is built on it.
                scSQL.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL_STATEMENT, scSQL)
                    ' Thirty seconds is also the SqlCommand default. When it expires, SqlClient
                    ' raises a timeout SqlException, which the handler below wraps like any other
                    ' failure.
                    cmdToExecute.CommandTimeout = 30

                    cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                    ' Min and Max pairs are written exactly as given. Nothing here checks that a
                    ' minimum is not above its maximum, so any such ordering must be enforced by
                    ' callers or by the table itself.
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMCMin", SqlDbType.Money).Value = decfldMSABoningGroupMCMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMCMax", SqlDbType.Money).Value = decfldMSABoningGroupMCMax
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupPHMin", SqlDbType.Money).Value = decfldMSABoningGroupPHMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupPHMax", SqlDbType.Money).Value = decfldMSABoningGroupPHMax
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupRFTMin", SqlDbType.Money).Value = decfldMSABoningGroupRFTMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupRFTMax", SqlDbType.Money).Value = decfldMSABoningGroupRFTMax
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupOSSMin", SqlDbType.Money).Value = decfldMSABoningGroupOSSMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupOSSMax", SqlDbType.Money).Value = decfldMSABoningGroupOSSMax
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMinWeight", SqlDbType.Money).Value = decfldMSABoningGroupMinWeight
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMaxWeight", SqlDbType.Money).Value = decfldMSABoningGroupMaxWeight
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupEMAMin", SqlDbType.Money).Value = decfldMSABoningGroupEMAMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupEMAMAx", SqlDbType.Money).Value = decfldMSABoningGroupEMAMAx
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupEQSRef", SqlDbType.Bit).Value = blnfldMSABoningGroupEQSRef
                    ' A Description of Nothing gives this parameter a null Value, which SqlClient
                    ' treats as not supplied. SQL Server then rejects the statement for the
                    ' missing parameter instead of storing NULL, and the error arrives wrapped.
                    ' The group number string on the VarChar line below behaves the same way.
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupDescription", SqlDbType.VarChar).Value = strfldMSABoningGroupDescription
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupLoinTempMin", SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupLoinTempMax", SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMax
                    ' The active flag is written exactly as passed, so a new row may be inserted
                    ' already inactive.
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupActive", SqlDbType.Bit).Value = blnfldMSABoningGroupActive
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupNo", SqlDbType.VarChar).Value = strfldMSABoningGroupNo
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupBrand", SqlDbType.Bit).Value = blnfldMSABoningGroupBrand

                    ' The returned row count is not used; a single-row VALUES insert either adds
                    ' its row or throws.
                    cmdToExecute.ExecuteNonQuery()

                End Using
                ' Leaving the Using block disposes and closes the connection anyway, including
                ' when an exception skips this explicit Close.
                scSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' This clause must stay ahead of Catch ex As Exception because Visual Basic uses the
            ' first matching clause. It lets a thread abort leave with its own type instead of
            ' being wrapped in ApplicationException.
            Throw
        Catch ex As Exception
            ' The message prefixes the class, method and table name to the original message. The
            ' original exception is kept as InnerException, so callers can still reach the
            ' SqlException and its error number.
            Throw New ApplicationException _
                ("clsDbMSABoning.Insert: " & _
                "Error inserting record to table ""MSABoning"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one row whose values come from a clsDrMSABoning, looked up by the FieldName
    ''' constants. Whatever object the row's indexer yields is assigned unchanged as the parameter
    ''' value. Conversion to Int, Money, Bit or VarChar therefore happens only when the command
    ''' executes, and an incompatible value surfaces as the wrapped ApplicationException. The group
    ''' ID also comes from the row, so the caller supplies the key. Like the first Insert, this
    ''' method opens and closes its own connection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrMSABoning)
        Try

            ' The statement text is repeated in all three methods. A column added to the table
            ' must be added to each statement, to each parameter list, and to the constants above.
            Const SQL_STATEMENT As String = _
                "INSERT INTO [MSABoning] " & _
                    "([fldMSABoningGroupID], " & _
                    "[fldMSABoningGroupMCMin], " & _
                    "[fldMSABoningGroupMCMax], " & _
                    "[fldMSABoningGroupPHMin], " & _
                    "[fldMSABoningGroupPHMax], " & _
                    "[fldMSABoningGroupRFTMin], " & _
                    "[fldMSABoningGroupRFTMax], " & _
                    "[fldMSABoningGroupOSSMin], " & _
                    "[fldMSABoningGroupOSSMax], " & _
                    "[fldMSABoningGroupMinWeight], " & _
                    "[fldMSABoningGroupMaxWeight], " & _
                    "[fldMSABoningGroupEMAMin], " & _
                    "[fldMSABoningGroupEMAMAx], " & _
                    "[fldMSABoningGroupEQSRef], " & _
                    "[fldMSABoningGroupDescription], " & _
                    "[fldMSABoningGroupLoinTempMin], " & _
                    "[fldMSABoningGroupLoinTempMax], " & _
                    "[fldMSABoningGroupActive], " & _
                    "[fldMSABoningGroupNo], " & _
                    "[fldMSABoningGroupBrand]) " & _
                "VALUES " & _
                    "(@fldMSABoningGroupID, " & _
                    "@fldMSABoningGroupMCMin, " & _
                    "@fldMSABoningGroupMCMax, " & _
                    "@fldMSABoningGroupPHMin, " & _
                    "@fldMSABoningGroupPHMax, " & _
                    "@fldMSABoningGroupRFTMin, " & _
                    "@fldMSABoningGroupRFTMax, " & _
                    "@fldMSABoningGroupOSSMin, " & _
                    "@fldMSABoningGroupOSSMax, " & _
                    "@fldMSABoningGroupMinWeight, " & _
                    "@fldMSABoningGroupMaxWeight, " & _
                    "@fldMSABoningGroupEMAMin, " & _
                    "@fldMSABoningGroupEMAMAx, " & _
                    "@fldMSABoningGroupEQSRef, " & _
                    "@fldMSABoningGroupDescription, " & _
                    "@fldMSABoningGroupLoinTempMin, " & _
                    "@fldMSABoningGroupLoinTempMax, " & _
                    "@fldMSABoningGroupActive, " & _
                    "@fldMSABoningGroupNo, " & _
                    "@fldMSABoningGroupBrand)"

            Using scSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scSQL.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL_STATEMENT, scSQL)
                    cmdToExecute.CommandTimeout = 30
                    ' Lookups go through the FieldName constants, so they follow any change to a
                    ' constant. The placeholder names and the SQL text stay literal and must be
                    ' edited separately.
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningGroupID)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMCMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMCMin)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMCMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMCMax)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupPHMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupPHMin)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupPHMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupPHMax)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupRFTMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupRFTMin)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupRFTMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupRFTMax)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupOSSMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupOSSMin)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupOSSMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupOSSMax)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMinWeight)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMaxWeight)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupEMAMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupEMAMin)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupEMAMAx", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupEMAMAx)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupEQSRef", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupEQSRef)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldMSABoningGroupDescription)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupLoinTempMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupLoinTempMin)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupLoinTempMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupLoinTempMax)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupActive", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupActive)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupNo", SqlDbType.VarChar).Value = drRow(FieldNamefldMSABoningGroupNo)
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupBrand", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupBrand)

                    ' The row object is only read; nothing here marks it as saved or writes
                    ' anything back into it.
                    cmdToExecute.ExecuteNonQuery()

                End Using
                scSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbMSABoning.Insert: " & _
                "Error inserting record to table ""MSABoning"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This overload runs on the caller's connection and never opens, closes or disposes
    ''' scConnection. The caller must pass it already open and keeps ownership afterwards, which
    ''' lets several inserts share one connection. The command's Transaction property is never set.
    ''' If the caller has begun a SqlTransaction on this connection, SqlClient refuses to execute
    ''' the command; otherwise the insert commits on its own in autocommit mode.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldMSABoningGroupID As Integer, _
       ByVal decfldMSABoningGroupMCMin As Decimal, _
       ByVal decfldMSABoningGroupMCMax As Decimal, _
       ByVal decfldMSABoningGroupPHMin As Decimal, _
       ByVal decfldMSABoningGroupPHMax As Decimal, _
       ByVal decfldMSABoningGroupRFTMin As Decimal, _
       ByVal decfldMSABoningGroupRFTMax As Decimal, _
       ByVal decfldMSABoningGroupOSSMin As Decimal, _
       ByVal decfldMSABoningGroupOSSMax As Decimal, _
       ByVal decfldMSABoningGroupMinWeight As Decimal, _
       ByVal decfldMSABoningGroupMaxWeight As Decimal, _
       ByVal decfldMSABoningGroupEMAMin As Decimal, _
       ByVal decfldMSABoningGroupEMAMAx As Decimal, _
       ByVal blnfldMSABoningGroupEQSRef As Boolean, _
       ByVal strfldMSABoningGroupDescription As String, _
       ByVal decfldMSABoningGroupLoinTempMin As Decimal, _
       ByVal decfldMSABoningGroupLoinTempMax As Decimal, _
       ByVal blnfldMSABoningGroupActive As Boolean, _
       ByVal strfldMSABoningGroupNo As String, _
       ByVal blnfldMSABoningGroupBrand As Boolean)
        ' Only command creation and execution are inside this Try. A closed connection, or
        ' scConnection of Nothing, fails at ExecuteNonQuery and is wrapped like any other error.
        Try

            Const SQL_STATEMENT As String = _
                "INSERT INTO [MSABoning] " & _
                    "([fldMSABoningGroupID], " & _
                    "[fldMSABoningGroupMCMin], " & _
                    "[fldMSABoningGroupMCMax], " & _
                    "[fldMSABoningGroupPHMin], " & _
                    "[fldMSABoningGroupPHMax], " & _
                    "[fldMSABoningGroupRFTMin], " & _
                    "[fldMSABoningGroupRFTMax], " & _
                    "[fldMSABoningGroupOSSMin], " & _
                    "[fldMSABoningGroupOSSMax], " & _
                    "[fldMSABoningGroupMinWeight], " & _
                    "[fldMSABoningGroupMaxWeight], " & _
                    "[fldMSABoningGroupEMAMin], " & _
                    "[fldMSABoningGroupEMAMAx], " & _
                    "[fldMSABoningGroupEQSRef], " & _
                    "[fldMSABoningGroupDescription], " & _
                    "[fldMSABoningGroupLoinTempMin], " & _
                    "[fldMSABoningGroupLoinTempMax], " & _
                    "[fldMSABoningGroupActive], " & _
                    "[fldMSABoningGroupNo], " & _
                    "[fldMSABoningGroupBrand]) " & _
                "VALUES " & _
                    "(@fldMSABoningGroupID, " & _
                    "@fldMSABoningGroupMCMin, " & _
                    "@fldMSABoningGroupMCMax, " & _
                    "@fldMSABoningGroupPHMin, " & _
                    "@fldMSABoningGroupPHMax, " & _
                    "@fldMSABoningGroupRFTMin, " & _
                    "@fldMSABoningGroupRFTMax, " & _
                    "@fldMSABoningGroupOSSMin, " & _
                    "@fldMSABoningGroupOSSMax, " & _
                    "@fldMSABoningGroupMinWeight, " & _
                    "@fldMSABoningGroupMaxWeight, " & _
                    "@fldMSABoningGroupEMAMin, " & _
                    "@fldMSABoningGroupEMAMAx, " & _
                    "@fldMSABoningGroupEQSRef, " & _
                    "@fldMSABoningGroupDescription, " & _
                    "@fldMSABoningGroupLoinTempMin, " & _
                    "@fldMSABoningGroupLoinTempMax, " & _
                    "@fldMSABoningGroupActive, " & _
                    "@fldMSABoningGroupNo, " & _
                    "@fldMSABoningGroupBrand)"

                ' Disposing the command at End Using releases only the command; scConnection stays
                ' with the caller.
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL_STATEMENT, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' This parameter list mirrors the one in the first Insert line for line, so
                    ' keep the two in step when a column or type changes.
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMCMin", SqlDbType.Money).Value = decfldMSABoningGroupMCMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMCMax", SqlDbType.Money).Value = decfldMSABoningGroupMCMax
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupPHMin", SqlDbType.Money).Value = decfldMSABoningGroupPHMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupPHMax", SqlDbType.Money).Value = decfldMSABoningGroupPHMax
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupRFTMin", SqlDbType.Money).Value = decfldMSABoningGroupRFTMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupRFTMax", SqlDbType.Money).Value = decfldMSABoningGroupRFTMax
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupOSSMin", SqlDbType.Money).Value = decfldMSABoningGroupOSSMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupOSSMax", SqlDbType.Money).Value = decfldMSABoningGroupOSSMax
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMinWeight", SqlDbType.Money).Value = decfldMSABoningGroupMinWeight
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupMaxWeight", SqlDbType.Money).Value = decfldMSABoningGroupMaxWeight
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupEMAMin", SqlDbType.Money).Value = decfldMSABoningGroupEMAMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupEMAMAx", SqlDbType.Money).Value = decfldMSABoningGroupEMAMAx
                    ' The Boolean flags map straight onto Bit parameters here too: True becomes 1
                    ' and False becomes 0.
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupEQSRef", SqlDbType.Bit).Value = blnfldMSABoningGroupEQSRef
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupDescription", SqlDbType.VarChar).Value = strfldMSABoningGroupDescription
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupLoinTempMin", SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMin
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupLoinTempMax", SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMax
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupActive", SqlDbType.Bit).Value = blnfldMSABoningGroupActive
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupNo", SqlDbType.VarChar).Value = strfldMSABoningGroupNo
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupBrand", SqlDbType.Bit).Value = blnfldMSABoningGroupBrand

                    ' No Close follows, so on success the caller can immediately reuse the same
                    ' connection for the next insert.
                    cmdToExecute.ExecuteNonQuery()
                End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapping the error does nothing to scConnection. Whatever state the failure left the
            ' connection in is for the caller to inspect and handle.
            Throw New ApplicationException _
                ("clsDbMSABoning.Insert: " & _
                "Error inserting record to table ""MSABoning"": " & _
                ex.Message, ex)
        End Try
    End Sub


End Class
