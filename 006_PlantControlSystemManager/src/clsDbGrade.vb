' Writes rows of the Grade table through SqlClient. The constants pair each column name with its
' SQL type. Insert and InsertManualKeys add one row, and Update rewrites the row that matches a
' grade code. Inserts come in three forms: one opens and closes its own connection from
' Connection.PcsConnectionString, one runs on a connection the caller already opened, and one also
' joins the caller's transaction. Update has only the self-connecting form. The typed overloads
' turn Nothing and empty Nullable arguments into DBNull, while the ManualKeys forms copy each
' value from the row object by column name as it is. Failures other than thread aborts come back
' as ApplicationException, with the original error kept as the inner exception.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbGrade
    '************************************************************
    ' Write database constant values.
    '************************************************************
    Public Const FieldNamefldGradeCode As String = "fldGradeCode"
    ''' <summary>
    ''' Each column has a name constant and a type constant. The ManualKeys methods use the name
    ''' constants to read values out of the row. The SQL methods below write their parameter types
    ''' out literally instead of using the type constants, so changing a column's type means editing
    ''' both the constant and every matching Parameters.Add call.
    ''' </summary>
    Public Const FieldTypefldGradeCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldGradeDescription As String = "fldGradeDescription"
    Public Const FieldTypefldGradeDescription As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldGradeActive As String = "fldGradeActive"
    Public Const FieldTypefldGradeActive As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldSexCode As String = "fldSexCode"
    Public Const FieldTypefldSexCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldDentition As String = "fldDentition"
    ''' <summary>
    ''' SmallInt is a 16-bit integer (-32768 to 32767), which matches the Nullable(Of Short)
    ''' arguments that the typed overloads accept for this column and for fldSpecieCode.
    ''' </summary>
    Public Const FieldTypefldDentition As SqlDbType = SqlDbType.SmallInt

    Public Const FieldNamefldMinWeight As String = "fldMinWeight"
    ''' <summary>
    ''' The money columns (min weight, max weight, tare) take Nullable(Of Decimal) arguments. SQL
    ''' money keeps four decimal places, so a value with more decimal places than that is not stored
    ''' exactly.
    ''' </summary>
    Public Const FieldTypefldMinWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldMaxWeight As String = "fldMaxWeight"
    Public Const FieldTypefldMaxWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldSpecieCode As String = "fldSpecieCode"
    Public Const FieldTypefldSpecieCode As SqlDbType = SqlDbType.SmallInt

    Public Const FieldNamefldGradeTare As String = "fldGradeTare"
    Public Const FieldTypefldGradeTare As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldGRADEBarcode As String = "fldGRADEBarcode"
    ''' <summary>
    ''' The barcode is the only Unicode (NVarChar) text column; the other text columns are VarChar.
    ''' </summary>
    Public Const FieldTypefldGRADEBarcode As SqlDbType = SqlDbType.NVarChar

    '************************************************************
    ' Write insert method implementations.
    '************************************************************
    ' insert method
    Friend Shared Sub Insert(ByVal strfldGradeCode As String, ByVal strfldGradeDescription As String, ByVal blnfldGradeActive As Boolean, ByVal strfldSexCode As String, ByVal shtfldDentition As Nullable(Of Short), ByVal decfldMinWeight As Nullable(Of Decimal), ByVal decfldMaxWeight As Nullable(Of Decimal), ByVal shtfldSpecieCode As Nullable(Of Short), ByVal decfldGradeTare As Nullable(Of Decimal), ByVal strfldGRADEBarcode As String)
        ' Self-contained insert: it opens a new connection for this one statement, runs it outside
        ' any transaction, and disposes the connection before returning, whether it succeeds or
        ' fails.
        Try
            ' The column list and the VALUES placeholders must stay aligned one-for-one. SqlClient
            ' binds parameters by name, so the order of the Add calls below does not need to match
            ' the statement.
            Dim strSQLCmd As String = "INSERT INTO [Grade] ([fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]) VALUES (@fldGradeCode, @fldGradeDescription, @fldGradeActive, @fldSexCode, @fldDentition, @fldMinWeight, @fldMaxWeight, @fldSpecieCode, @fldGradeTare, @fldGRADEBarcode)"

            ' The Using block disposes the connection even when an exception leaves it early, so
            ' the explicit Close further down only runs on the success path.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlCommand(strSQLCmd, scConnection)
                    ' Thirty seconds is the same as SqlCommand's default. Changing it here affects
                    ' only this call, because every method sets its own timeout.
                    cmdToExecute.CommandTimeout = 30

                    ' Code and description are added without the Nothing-to-DBNull mapping used
                    ' for the optional columns. A parameter whose Value is Nothing is treated by
                    ' SqlClient as not supplied, so callers must pass real strings here.
                    cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode

                    cmdToExecute.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = strfldGradeDescription

                    ' Active is a non-nullable Boolean, so the bit column always gets a value:
                    ' True is stored as 1 and False as 0.
                    cmdToExecute.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = blnfldGradeActive

                    ' Only Nothing becomes NULL. A zero-length string is not Nothing, so it is
                    ' stored as an empty value rather than as NULL.
                    If strfldSexCode Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                    End If

                    ' A Nullable with no value becomes DBNull. One with a value is boxed as the
                    ' plain Short. For example, Dentition 2 stores 2, and Nothing stores NULL.
                    If Not shtfldDentition.HasValue Then
                        cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = shtfldDentition
                    End If

                    ' Worked case: MinWeight = Nothing and MaxWeight = 25.5 store fldMinWeight as
                    ' NULL and fldMaxWeight as 25.5. Nothing here checks that the minimum is below
                    ' the maximum.
                    If Not decfldMinWeight.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = decfldMinWeight
                    End If

                    If Not decfldMaxWeight.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = decfldMaxWeight
                    End If

                    ' Specie code follows the same rule: no value gives NULL, and any Short is
                    ' stored unchanged.
                    If Not shtfldSpecieCode.HasValue Then
                        cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    End If

                    If Not decfldGradeTare.HasValue Then
                        cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = decfldGradeTare
                    End If

                    ' The barcode is mapped like the sex code: Nothing gives NULL, and any other
                    ' string is sent as Unicode.
                    If strfldGRADEBarcode Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = strfldGRADEBarcode
                    End If

                    ' The affected-row count is discarded. If the server rejects the insert, for
                    ' example over a constraint, it raises SqlException, which the handler below
                    ' wraps.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown with a bare Throw so it passes through unwrapped
            ' with its stack intact. The runtime re-raises it at the end of any catch block
            ' anyway, so wrapping it would not stop the abort.
            Throw
        Catch ex As Exception
            ' Every other error is wrapped. The message starts with the method and table text
            ' followed by the original message, and the InnerException keeps the original (for
            ' example a SqlException with its error number) for callers that need the details.
            Throw New ApplicationException("clsDbGrade.Insert: Error inserting record to table ""Grade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one Grade row whose ten values come from a row object instead of from separate
    ''' arguments. It opens its own connection, like the first Insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrGrade)
        Try
            Dim strSQLCmd As String = "INSERT INTO [Grade] ([fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]) VALUES (@fldGradeCode, @fldGradeDescription, @fldGradeActive, @fldSexCode, @fldDentition, @fldMinWeight, @fldMaxWeight, @fldSpecieCode, @fldGradeTare, @fldGRADEBarcode)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlCommand(strSQLCmd, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' Whatever the row's indexer returns for each column name goes into the
                    ' parameter unchanged, with no Nothing-to-DBNull step. Empty columns must
                    ' therefore already read as DBNull from the row.
                    cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeCode)

                    cmdToExecute.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeDescription)

                    ' Values are converted to each parameter's SqlDbType only when the command
                    ' runs. A value that cannot convert, such as text for the bit column, fails in
                    ' ExecuteNonQuery and is wrapped like any other error.
                    cmdToExecute.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = drRow(FieldNamefldGradeActive)

                    cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSexCode)

                    cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = drRow(FieldNamefldDentition)

                    cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldMinWeight)

                    cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldMaxWeight)

                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)

                    cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = drRow(FieldNamefldGradeTare)

                    ' The barcode value is sent as NVarChar, as in the typed overloads.
                    cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = drRow(FieldNamefldGRADEBarcode)

                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This uses the same "clsDbGrade.Insert" message text as the typed inserts, so the
            ' message alone does not show which entry point failed; the stack trace does.
            Throw New ApplicationException("clsDbGrade.Insert: Error inserting record to table ""Grade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a connection the caller supplies and keeps open. The connection must already be open
    ''' for ExecuteNonQuery to work, and this method neither opens nor closes it.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal strfldGradeCode As String, ByVal strfldGradeDescription As String, ByVal blnfldGradeActive As Boolean, ByVal strfldSexCode As String, ByVal shtfldDentition As Nullable(Of Short), ByVal decfldMinWeight As Nullable(Of Decimal), ByVal decfldMaxWeight As Nullable(Of Decimal), ByVal shtfldSpecieCode As Nullable(Of Short), ByVal decfldGradeTare As Nullable(Of Decimal), ByVal strfldGRADEBarcode As String)
        Try
            Dim strSQLCmd As String = "INSERT INTO [Grade] ([fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]) VALUES (@fldGradeCode, @fldGradeDescription, @fldGradeActive, @fldSexCode, @fldDentition, @fldMinWeight, @fldMaxWeight, @fldSpecieCode, @fldGradeTare, @fldGRADEBarcode)"

            ' Only the command is disposed here, because the connection belongs to the caller. No
            ' transaction is attached, so this overload cannot be used while the connection has a
            ' pending local transaction: SqlClient refuses commands without one in that state.
            Using cmdToExecute As New SqlCommand(strSQLCmd, scConnection)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode

                cmdToExecute.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = strfldGradeDescription

                cmdToExecute.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = blnfldGradeActive

                If strfldSexCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                End If

                If Not shtfldDentition.HasValue Then
                    cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = shtfldDentition
                End If

                If Not decfldMinWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = decfldMinWeight
                End If

                If Not decfldMaxWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = decfldMaxWeight
                End If

                If Not shtfldSpecieCode.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                End If

                If Not decfldGradeTare.HasValue Then
                    cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = decfldGradeTare
                End If

                If strfldGRADEBarcode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = strfldGRADEBarcode
                End If

                ' Execution happens on the caller's connection, so many calls can share one open
                ' connection without reconnecting for each row.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.Insert: Error inserting record to table ""Grade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert on the caller's open connection. The copying of values by column name is
    ''' the same as in the self-connecting InsertManualKeys.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrGrade)
        Try
            Dim strSQLCmd As String = "INSERT INTO [Grade] ([fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]) VALUES (@fldGradeCode, @fldGradeDescription, @fldGradeActive, @fldSexCode, @fldDentition, @fldMinWeight, @fldMaxWeight, @fldSpecieCode, @fldGradeTare, @fldGRADEBarcode)"

            Using cmdToExecute As New SqlCommand(strSQLCmd, scConnection)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeCode)

                cmdToExecute.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeDescription)

                cmdToExecute.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = drRow(FieldNamefldGradeActive)

                cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSexCode)

                cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = drRow(FieldNamefldDentition)

                cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldMinWeight)

                cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldMaxWeight)

                cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)

                cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = drRow(FieldNamefldGradeTare)

                cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = drRow(FieldNamefldGRADEBarcode)

                ' If this fails, the connection stays open and remains the caller's to close.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.Insert: Error inserting record to table ""Grade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Insert enlisted in the caller's transaction on the caller's connection. The row becomes
    ''' permanent only when the caller commits.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldGradeCode As String, ByVal strfldGradeDescription As String, ByVal blnfldGradeActive As Boolean, ByVal strfldSexCode As String, ByVal shtfldDentition As Nullable(Of Short), ByVal decfldMinWeight As Nullable(Of Decimal), ByVal decfldMaxWeight As Nullable(Of Decimal), ByVal shtfldSpecieCode As Nullable(Of Short), ByVal decfldGradeTare As Nullable(Of Decimal), ByVal strfldGRADEBarcode As String)
        Try
            Dim strSQLCmd As String = "INSERT INTO [Grade] ([fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]) VALUES (@fldGradeCode, @fldGradeDescription, @fldGradeActive, @fldSexCode, @fldDentition, @fldMinWeight, @fldMaxWeight, @fldSpecieCode, @fldGradeTare, @fldGRADEBarcode)"

            ' The three-argument constructor attaches the transaction to the command. The
            ' transaction must belong to this same connection, or SqlClient rejects the command
            ' when it runs.
            Using cmdToExecute As New SqlCommand(strSQLCmd, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode

                cmdToExecute.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = strfldGradeDescription

                cmdToExecute.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = blnfldGradeActive

                If strfldSexCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                End If

                If Not shtfldDentition.HasValue Then
                    cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = shtfldDentition
                End If

                If Not decfldMinWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = decfldMinWeight
                End If

                If Not decfldMaxWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = decfldMaxWeight
                End If

                If Not shtfldSpecieCode.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                End If

                If Not decfldGradeTare.HasValue Then
                    cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = decfldGradeTare
                End If

                If strfldGRADEBarcode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = strfldGRADEBarcode
                End If

                ' A failure here does not roll anything back. The exception reaches the caller,
                ' who decides whether to roll back or to continue the transaction.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped exception is the caller's signal to roll back, because the transaction
            ' it passed in is left as it was.
            Throw New ApplicationException("clsDbGrade.Insert: Error inserting record to table ""Grade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction. It combines the column-name copying of the
    ''' other ManualKeys forms with the transaction enlistment of the typed overload above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrGrade)
        Try
            Dim strSQLCmd As String = "INSERT INTO [Grade] ([fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]) VALUES (@fldGradeCode, @fldGradeDescription, @fldGradeActive, @fldSexCode, @fldDentition, @fldMinWeight, @fldMaxWeight, @fldSpecieCode, @fldGradeTare, @fldGRADEBarcode)"

            ' The connection and transaction are both the caller's, so only the command is
            ' disposed.
            Using cmdToExecute As New SqlCommand(strSQLCmd, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeCode)

                cmdToExecute.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeDescription)

                cmdToExecute.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = drRow(FieldNamefldGradeActive)

                cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSexCode)

                cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = drRow(FieldNamefldDentition)

                cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldMinWeight)

                cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldMaxWeight)

                cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)

                cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = drRow(FieldNamefldGradeTare)

                cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = drRow(FieldNamefldGRADEBarcode)

                ' The row is written only within the transaction until the caller commits it.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.Insert: Error inserting record to table ""Grade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites one Grade row, found by its grade code, on a connection it opens and closes itself.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal strfldGradeCode As String, ByVal strfldGradeDescription As String, ByVal blnfldGradeActive As Boolean, ByVal strfldSexCode As String, ByVal shtfldDentition As Nullable(Of Short), ByVal decfldMinWeight As Nullable(Of Decimal), ByVal decfldMaxWeight As Nullable(Of Decimal), ByVal shtfldSpecieCode As Nullable(Of Short), ByVal decfldGradeTare As Nullable(Of Decimal), ByVal strfldGRADEBarcode As String)
        Try
            ' The grade code is used only in the WHERE clause, so this method cannot change a
            ' row's code. All nine other columns are overwritten, so passing Nothing for an
            ' optional value clears it to NULL instead of leaving the stored value as it was.
            Dim strSQLCmd As String = "UPDATE [Grade] SET [fldGradeDescription] = @fldGradeDescription, [fldGradeActive] = @fldGradeActive, [fldSexCode] = @fldSexCode, [fldDentition] = @fldDentition, [fldMinWeight] = @fldMinWeight, [fldMaxWeight] = @fldMaxWeight, [fldSpecieCode] = @fldSpecieCode, [fldGradeTare] = @fldGradeTare, [fldGRADEBarcode] = @fldGRADEBarcode WHERE [fldGradeCode] = @fldGradeCode"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlCommand(strSQLCmd, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' Because the code selects the row, it must match the stored value exactly, as
                    ' the server compares it.
                    cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode

                    cmdToExecute.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = strfldGradeDescription

                    cmdToExecute.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = blnfldGradeActive

                    ' Here the Nothing-to-DBNull mapping clears the stored sex code, whereas in
                    ' Insert it only leaves a new row's column empty.
                    If strfldSexCode Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                    End If

                    If Not shtfldDentition.HasValue Then
                        cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = shtfldDentition
                    End If

                    If Not decfldMinWeight.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = decfldMinWeight
                    End If

                    If Not decfldMaxWeight.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = decfldMaxWeight
                    End If

                    If Not shtfldSpecieCode.HasValue Then
                        cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    End If

                    ' Tare follows the same overwrite rule. To keep a stored tare, the caller must
                    ' pass the current value back in.
                    If Not decfldGradeTare.HasValue Then
                        cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = decfldGradeTare
                    End If

                    If strfldGRADEBarcode Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = strfldGRADEBarcode
                    End If

                    ' When no row has the given code, zero rows are affected and the discarded
                    ' count means no error is raised. Callers cannot tell a missed update from a
                    ' successful one.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Update failures use their own message prefix and keep the original error as the
            ' inner exception, as the inserts do.
            Throw New ApplicationException("clsDbGrade.Update: Error updating record in table ""Grade"": " & ex.Message, ex)
        End Try
    End Sub
End Class
