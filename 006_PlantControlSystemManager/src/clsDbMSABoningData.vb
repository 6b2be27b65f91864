' Writes single rows into the MSABoningData table with one parameterized INSERT statement whose
' text is the same in every method. Some methods open and close their own connection from
' modGlobals.Connection.PcsConnectionString. Others run on a connection the caller has already
' opened, and one of those also runs inside the caller's transaction, which the caller commits or
' rolls back. Values come either as typed arguments, where a Nothing nullable integer becomes a
' database NULL, or from a clsDrMSABoningData row read by column name and passed through
' unchanged. Every failure except a thread abort reaches the caller as an ApplicationException
' that keeps the original exception inside it.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbMSABoningData

    ''' <summary>
    ''' Each name constant matches a column in the SQL text below, and each type constant matches
    ''' the SqlDbType used for that column's parameter. The methods write the column names and types
    ''' out literally and do not read these constants, so changing a column means editing both the
    ''' constants and every statement and parameter list.
    ''' </summary>
    Public Const FieldNamefldMSABoningGroupID As String = "fldMSABoningGroupID"
    Public Const FieldTypefldMSABoningGroupID As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSAMuscleCode As String = "fldMSAMuscleCode"
    Public Const FieldTypefldMSAMuscleCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldMSAMuscleHangType As String = "fldMSAMuscleHangType"
    Public Const FieldTypefldMSAMuscleHangType As SqlDbType = SqlDbType.VarChar
    ''' <summary>
    ''' The eight muscle columns from GRL through YAK are all Int. They are the only columns the
    ''' typed Insert overloads can set to NULL.
    ''' </summary>
    Public Const FieldNamefldMSABoningDataMuscleGRL As String = "fldMSABoningDataMuscleGRL"
    Public Const FieldTypefldMSABoningDataMuscleGRL As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSABoningDataMuscleRST As String = "fldMSABoningDataMuscleRST"
    Public Const FieldTypefldMSABoningDataMuscleRST As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSABoningDataMuscleSFR As String = "fldMSABoningDataMuscleSFR"
    Public Const FieldTypefldMSABoningDataMuscleSFR As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSABoningDataMuscleTSL As String = "fldMSABoningDataMuscleTSL"
    Public Const FieldTypefldMSABoningDataMuscleTSL As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSABoningDataMuscleSC As String = "fldMSABoningDataMuscleSC"
    Public Const FieldTypefldMSABoningDataMuscleSC As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSABoningDataMuscleCN As String = "fldMSABoningDataMuscleCN"
    Public Const FieldTypefldMSABoningDataMuscleCN As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSABoningDataMuscleSSB As String = "fldMSABoningDataMuscleSSB"
    Public Const FieldTypefldMSABoningDataMuscleSSB As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSABoningDataMuscleYAK As String = "fldMSABoningDataMuscleYAK"
    Public Const FieldTypefldMSABoningDataMuscleYAK As SqlDbType = SqlDbType.Int


#Region "Insert Function"
    ''' <summary>
    ''' Opens a private connection for this one statement. The row is therefore written and
    ''' committed on its own, outside any transaction the caller may hold on another connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intfldMSABoningGroupID As Integer _
                 , ByVal strfldMSAMuscleCode As String _
                 , ByVal strfldMSAMuscleHangType As String _
                 , ByVal intfldMSABoningDataMuscleGRL As System.Nullable(Of Integer) _
                 , ByVal intfldMSABoningDataMuscleRST As System.Nullable(Of Integer) _
                 , ByVal intfldMSABoningDataMuscleSFR As System.Nullable(Of Integer) _
                 , ByVal intfldMSABoningDataMuscleTSL As System.Nullable(Of Integer) _
                 , ByVal intfldMSABoningDataMuscleSC As System.Nullable(Of Integer) _
                 , ByVal intfldMSABoningDataMuscleCN As System.Nullable(Of Integer) _
                 , ByVal intfldMSABoningDataMuscleSSB As System.Nullable(Of Integer) _
                 , ByVal intfldMSABoningDataMuscleYAK As System.Nullable(Of Integer) _
                 )

        ' The Try also covers the connection string lookup and Open, so connection and network
        ' failures come out wrapped in the same ApplicationException as SQL errors.
        Try

            ' SqlClient binds parameters by their @ name, not by position, so the order of the
            ' Parameters.Add calls does not matter. Every placeholder in VALUES still needs a
            ' matching parameter, or the statement fails when it runs.
            Const strSQL As String = "INSERT INTO [MSABoningData] ([fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK]) VALUES (@fldMSABoningGroupID, @fldMSAMuscleCode, @fldMSAMuscleHangType, @fldMSABoningDataMuscleGRL, @fldMSABoningDataMuscleRST, @fldMSABoningDataMuscleSFR, @fldMSABoningDataMuscleTSL, @fldMSABoningDataMuscleSC, @fldMSABoningDataMuscleCN, @fldMSABoningDataMuscleSSB, @fldMSABoningDataMuscleYAK)"

            ' The Using block disposes the connection even when Open or ExecuteNonQuery throws, so
            ' a failed insert does not leave the connection open.
            Using cnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnPCS.Open()

                Using cmdPCS As New SqlCommand(strSQL, cnPCS)
                    ' The command is allowed 30 seconds. If it runs longer, ExecuteNonQuery raises
                    ' a SqlException, which the Catch below wraps.
                    cmdPCS.CommandTimeout = 30

                    ' The group ID is a plain Integer, so it is always sent as a value: 0 is
                    ' stored as 0 and can never become NULL.
                    cmdPCS.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                    ' The two string arguments are not mapped to DBNull the way the nullable
                    ' integers are. SqlClient treats a parameter whose Value is Nothing as not
                    ' supplied, so passing Nothing for either string makes the statement fail
                    ' instead of storing NULL.
                    cmdPCS.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                    cmdPCS.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = strfldMSAMuscleHangType
                    ' A Nullable without a value compares equal to Nothing. In that case the
                    ' parameter gets DBNull.Value and the column gets NULL; for example, GRL =
                    ' Nothing stores NULL, while GRL = 12 takes the Else branch and stores 12.
                    If intfldMSABoningDataMuscleGRL Is Nothing Then
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = intfldMSABoningDataMuscleGRL
                    End If
                    ' The same Nothing-to-DBNull test is repeated for each nullable muscle column,
                    ' so any mix of present and absent values can be stored in one row.
                    If intfldMSABoningDataMuscleRST Is Nothing Then
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = intfldMSABoningDataMuscleRST
                    End If
                    If intfldMSABoningDataMuscleSFR Is Nothing Then
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = intfldMSABoningDataMuscleSFR
                    End If
                    If intfldMSABoningDataMuscleTSL Is Nothing Then
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = intfldMSABoningDataMuscleTSL
                    End If
                    If intfldMSABoningDataMuscleSC Is Nothing Then
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = intfldMSABoningDataMuscleSC
                    End If
                    If intfldMSABoningDataMuscleCN Is Nothing Then
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = intfldMSABoningDataMuscleCN
                    End If
                    If intfldMSABoningDataMuscleSSB Is Nothing Then
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = intfldMSABoningDataMuscleSSB
                    End If
                    ' YAK is the last of the eight nullable columns. Any new nullable column needs
                    ' its own test like this one, plus an entry in both lists in the SQL text.
                    If intfldMSABoningDataMuscleYAK Is Nothing Then
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdPCS.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = intfldMSABoningDataMuscleYAK
                    End If
                    ' ExecuteNonQuery returns the count of affected rows, which is discarded here.
                    ' A key, constraint or type violation surfaces as an exception at this call.
                    cmdPCS.ExecuteNonQuery()
                End Using
                ' On success the connection is closed here. If an exception skips this line, the
                ' End Using still disposes the connection.
                cnPCS.Close()
            End Using

        Catch ex As ThreadAbortException
            ' A ThreadAbortException is rethrown as it is, so it keeps its type and is not wrapped
            ' by the general handler below.
            Throw
        Catch ex As Exception

            ' The method name and table name are added in front of the original message, and the
            ' original exception is kept as InnerException. Callers can catch ApplicationException
            ' and still reach the underlying SqlException.
            Throw New ApplicationException("clsDbMSABoningData.Insert: Error inserting record to table ""MSABoningData"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "InsertManual Function"
    ''' <summary>
    ''' Takes every column value from drRow.Item by column name and assigns it to the parameter with
    ''' no Nothing-to-DBNull conversion. To store NULL, the row must therefore already hold
    ''' DBNull.Value for that column.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrMSABoningData)

        Try

            ' The SQL text is the same as in Insert, so the row must provide all eleven columns,
            ' including the group ID.
            Const strSQL As String = "INSERT INTO [MSABoningData] ([fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK]) VALUES (@fldMSABoningGroupID, @fldMSAMuscleCode, @fldMSAMuscleHangType, @fldMSABoningDataMuscleGRL, @fldMSABoningDataMuscleRST, @fldMSABoningDataMuscleSFR, @fldMSABoningDataMuscleTSL, @fldMSABoningDataMuscleSC, @fldMSABoningDataMuscleCN, @fldMSABoningDataMuscleSSB, @fldMSABoningDataMuscleYAK)"

            ' Like the first Insert, this form opens its own connection and commits the row on its
            ' own.
            Using cnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnPCS.Open()

                Using cmdPCS As New SqlCommand(strSQL, cnPCS)
                    cmdPCS.CommandTimeout = 30

                    ' Item returns an Object, and SqlClient converts it to the declared Int or
                    ' VarChar only when the command executes. A value that cannot be converted,
                    ' such as non-numeric text for an Int column, fails at ExecuteNonQuery and is
                    ' wrapped by the Catch.
                    cmdPCS.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = drRow.Item("fldMSABoningGroupID")
                    cmdPCS.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow.Item("fldMSAMuscleCode")
                    cmdPCS.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = drRow.Item("fldMSAMuscleHangType")
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleGRL")
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleRST")
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleSFR")
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleTSL")
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleSC")
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleCN")
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleSSB")
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleYAK")
                    ' The insert runs after all eleven parameters are added. A column name that
                    ' drRow.Item does not accept fails before this call, and that failure is
                    ' wrapped as well.
                    cmdPCS.ExecuteNonQuery()
                End Using
                ' The connection is closed on success. On failure, disposal at End Using closes it
                ' instead.
                cnPCS.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbMSABoningData.Insert: Error inserting record to table ""MSABoningData"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Insert Function"
    ''' <summary>
    ''' Runs on a connection supplied by the caller. The connection must already be open, and this
    ''' method never opens or closes it, so one connection can serve many inserts. If a transaction
    ''' is open on that connection, use the overload that takes stTransaction: SqlClient refuses to
    ''' run a command whose Transaction is not set while one is pending.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection _
           , ByVal intfldMSABoningGroupID As Integer _
           , ByVal strfldMSAMuscleCode As String _
           , ByVal strfldMSAMuscleHangType As String _
           , ByVal intfldMSABoningDataMuscleGRL As System.Nullable(Of Integer) _
           , ByVal intfldMSABoningDataMuscleRST As System.Nullable(Of Integer) _
           , ByVal intfldMSABoningDataMuscleSFR As System.Nullable(Of Integer) _
           , ByVal intfldMSABoningDataMuscleTSL As System.Nullable(Of Integer) _
           , ByVal intfldMSABoningDataMuscleSC As System.Nullable(Of Integer) _
           , ByVal intfldMSABoningDataMuscleCN As System.Nullable(Of Integer) _
           , ByVal intfldMSABoningDataMuscleSSB As System.Nullable(Of Integer) _
           , ByVal intfldMSABoningDataMuscleYAK As System.Nullable(Of Integer) _
           )

        Try

            Const strSQL As String = "INSERT INTO [MSABoningData] ([fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK]) VALUES (@fldMSABoningGroupID, @fldMSAMuscleCode, @fldMSAMuscleHangType, @fldMSABoningDataMuscleGRL, @fldMSABoningDataMuscleRST, @fldMSABoningDataMuscleSFR, @fldMSABoningDataMuscleTSL, @fldMSABoningDataMuscleSC, @fldMSABoningDataMuscleCN, @fldMSABoningDataMuscleSSB, @fldMSABoningDataMuscleYAK)"

            ' Only the command belongs to this method and is disposed here. The connection stays
            ' in whatever state the caller gave it, including after an error.
            Using cmdPCS As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdPCS.CommandTimeout = 30

                ' The parameter setup matches the first Insert exactly: a non-nullable group ID,
                ' two strings passed as given, and eight nullable integers where Nothing becomes
                ' NULL.
                cmdPCS.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                cmdPCS.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                cmdPCS.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = strfldMSAMuscleHangType
                ' As before, a Nullable with no value is sent as DBNull.Value and a Nullable
                ' holding a value is sent as that Integer.
                If intfldMSABoningDataMuscleGRL Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = intfldMSABoningDataMuscleGRL
                End If
                If intfldMSABoningDataMuscleRST Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = intfldMSABoningDataMuscleRST
                End If
                If intfldMSABoningDataMuscleSFR Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = intfldMSABoningDataMuscleSFR
                End If
                If intfldMSABoningDataMuscleTSL Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = intfldMSABoningDataMuscleTSL
                End If
                If intfldMSABoningDataMuscleSC Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = intfldMSABoningDataMuscleSC
                End If
                If intfldMSABoningDataMuscleCN Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = intfldMSABoningDataMuscleCN
                End If
                If intfldMSABoningDataMuscleSSB Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = intfldMSABoningDataMuscleSSB
                End If
                If intfldMSABoningDataMuscleYAK Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = intfldMSABoningDataMuscleYAK
                End If
                ' If this throws, the caller's connection is left open. The caller must still
                ' close it in its own Using or Finally.
                cmdPCS.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            ' The thread abort passes through unwrapped, the same as in the other methods.
            Throw
        Catch ex As Exception

            ' Any other failure, including running on a closed connection, is wrapped with the
            ' same message prefix used by the other methods.
            Throw New ApplicationException("clsDbMSABoningData.Insert: Error inserting record to table ""MSABoningData"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "InsertManual Function"
    ''' <summary>
    ''' Combines the row-based mapping of InsertManualKeys with a caller-owned open connection.
    ''' Values from drRow are passed through without NULL conversion, and the connection is neither
    ''' opened nor closed here.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection _
           , ByVal drRow As clsDrMSABoningData)

        Try

            Const strSQL As String = "INSERT INTO [MSABoningData] ([fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK]) VALUES (@fldMSABoningGroupID, @fldMSAMuscleCode, @fldMSAMuscleHangType, @fldMSABoningDataMuscleGRL, @fldMSABoningDataMuscleRST, @fldMSABoningDataMuscleSFR, @fldMSABoningDataMuscleTSL, @fldMSABoningDataMuscleSC, @fldMSABoningDataMuscleCN, @fldMSABoningDataMuscleSSB, @fldMSABoningDataMuscleYAK)"

            ' No transaction is given to the command. The same SqlClient rule applies: this call
            ' fails if a transaction is pending on scConnection.
            Using cmdPCS As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdPCS.CommandTimeout = 30

                ' Each parameter takes the row's value for the column of the same name, as in the
                ' other InsertManualKeys.
                cmdPCS.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = drRow.Item("fldMSABoningGroupID")
                cmdPCS.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow.Item("fldMSAMuscleCode")
                cmdPCS.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = drRow.Item("fldMSAMuscleHangType")
                cmdPCS.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleGRL")
                cmdPCS.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleRST")
                cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleSFR")
                cmdPCS.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleTSL")
                cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleSC")
                cmdPCS.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleCN")
                cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleSSB")
                cmdPCS.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = drRow.Item("fldMSABoningDataMuscleYAK")
                ' The row is written through the caller's connection. Whether it is committed at
                ' once depends only on what the caller has done with that connection.
                cmdPCS.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' The failure is wrapped the same way as in the other methods, with the original
            ' exception kept as InnerException.
            Throw New ApplicationException("clsDbMSABoningData.Insert: Error inserting record to table ""MSABoningData"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Insert Function"
    ''' <summary>
    ''' Runs inside the caller's transaction on the caller's connection. The row is committed or
    ''' rolled back together with the caller's other work. This method neither commits nor rolls
    ''' back, so after an ApplicationException it is the caller's job to roll back the transaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection _
          , ByVal stTransaction As SqlClient.SqlTransaction _
          , ByVal intfldMSABoningGroupID As Integer _
          , ByVal strfldMSAMuscleCode As String _
          , ByVal strfldMSAMuscleHangType As String _
          , ByVal intfldMSABoningDataMuscleGRL As System.Nullable(Of Integer) _
          , ByVal intfldMSABoningDataMuscleRST As System.Nullable(Of Integer) _
          , ByVal intfldMSABoningDataMuscleSFR As System.Nullable(Of Integer) _
          , ByVal intfldMSABoningDataMuscleTSL As System.Nullable(Of Integer) _
          , ByVal intfldMSABoningDataMuscleSC As System.Nullable(Of Integer) _
          , ByVal intfldMSABoningDataMuscleCN As System.Nullable(Of Integer) _
          , ByVal intfldMSABoningDataMuscleSSB As System.Nullable(Of Integer) _
          , ByVal intfldMSABoningDataMuscleYAK As System.Nullable(Of Integer) _
          )

        Try

            Const strSQL As String = "INSERT INTO [MSABoningData] ([fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK]) VALUES (@fldMSABoningGroupID, @fldMSAMuscleCode, @fldMSAMuscleHangType, @fldMSABoningDataMuscleGRL, @fldMSABoningDataMuscleRST, @fldMSABoningDataMuscleSFR, @fldMSABoningDataMuscleTSL, @fldMSABoningDataMuscleSC, @fldMSABoningDataMuscleCN, @fldMSABoningDataMuscleSSB, @fldMSABoningDataMuscleYAK)"

            ' Passing stTransaction to the constructor enlists the command in that transaction.
            ' The transaction must belong to scConnection; if it does not, SqlClient throws when
            ' the command executes, and the Catch wraps that error.
            Using cmdPCS As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdPCS.CommandTimeout = 30

                ' The parameter values are built the same way as in the other typed Insert forms,
                ' so NULL handling is the same inside and outside a transaction.
                cmdPCS.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                cmdPCS.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                cmdPCS.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = strfldMSAMuscleHangType
                ' A muscle value of Nothing becomes DBNull.Value. A rollback of the caller's
                ' transaction undoes this row along with everything else in it.
                If intfldMSABoningDataMuscleGRL Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = intfldMSABoningDataMuscleGRL
                End If
                If intfldMSABoningDataMuscleRST Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = intfldMSABoningDataMuscleRST
                End If
                If intfldMSABoningDataMuscleSFR Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = intfldMSABoningDataMuscleSFR
                End If
                If intfldMSABoningDataMuscleTSL Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = intfldMSABoningDataMuscleTSL
                End If
                If intfldMSABoningDataMuscleSC Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = intfldMSABoningDataMuscleSC
                End If
                If intfldMSABoningDataMuscleCN Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = intfldMSABoningDataMuscleCN
                End If
                If intfldMSABoningDataMuscleSSB Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = intfldMSABoningDataMuscleSSB
                End If
                If intfldMSABoningDataMuscleYAK Is Nothing Then
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdPCS.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = intfldMSABoningDataMuscleYAK
                End If
                ' Until the caller commits, other connections may be blocked from this row or may
                ' not see it, depending on their isolation level.
                cmdPCS.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            ' The thread abort is rethrown as it is. The transaction is left for the caller to
            ' resolve.
            Throw
        Catch ex As Exception

            ' The error is wrapped without touching stTransaction. The caller still holds an open
            ' transaction and must decide whether to roll it back.
            Throw New ApplicationException("clsDbMSABoningData.Insert: Error inserting record to table ""MSABoningData"": " & ex.Message, ex)

        End Try

    End Sub

#End Region


End Class
