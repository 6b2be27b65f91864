Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbPricingOtherData

#Region "   Constants"

    '------------------------------------------------------------
    ' Constants for field names and types
    '------------------------------------------------------------
    '''<summary>"fldPricingOtherCode" varchar</summary>
    Public Const FieldNamefldPricingOtherCode As String = "fldPricingOtherCode"
    ''' <summary>
    ''' The FieldType constants record each column's type. The bindings below repeat the SqlDbType
    ''' directly, so a column type change must be made in both places.
    ''' </summary>
    Public Const FieldTypefldPricingOtherCode As SqlDbType = SqlDbType.VarChar

    '''<summary>"fldPricingOtherMinFat" int</summary>
    Public Const FieldNamefldPricingOtherMinFat As String = "fldPricingOtherMinFat"
    ''' <summary>
    ''' Both fat bounds are whole numbers. Integer maps directly to the int column.
    ''' </summary>
    Public Const FieldTypefldPricingOtherMinFat As SqlDbType = SqlDbType.Int

    '''<summary>"fldPricingOtherMaxFat" int</summary>
    Public Const FieldNamefldPricingOtherMaxFat As String = "fldPricingOtherMaxFat"
    Public Const FieldTypefldPricingOtherMaxFat As SqlDbType = SqlDbType.Int

    '''<summary>"fldPricingOtherMinWeight" money</summary>
    Public Const FieldNamefldPricingOtherMinWeight As String = "fldPricingOtherMinWeight"
    ''' <summary>
    ''' Weights are stored as money with four decimal places, and the updates match them by
    ''' equality. A key weight must therefore equal the stored four-place value.
    ''' </summary>
    Public Const FieldTypefldPricingOtherMinWeight As SqlDbType = SqlDbType.Money

    '''<summary>"fldPricingOtherMaxWeight" money</summary>
    Public Const FieldNamefldPricingOtherMaxWeight As String = "fldPricingOtherMaxWeight"
    Public Const FieldTypefldPricingOtherMaxWeight As SqlDbType = SqlDbType.Money

    '''<summary>"fldPricingOtherPenalty" money</summary>
    Public Const FieldNamefldPricingOtherPenalty As String = "fldPricingOtherPenalty"
    ''' <summary>
    ''' The penalty is the only column the fixed-statement updates write.
    ''' </summary>
    Public Const FieldTypefldPricingOtherPenalty As SqlDbType = SqlDbType.Money

#End Region

#Region "   Insert"

    '------------------------------------------------------------
    '   DbPricingOtherData.Insert(strfldPricingOtherCode, intfldPricingOtherMinFat, intfldPricingOtherMaxFat, decfldPricingOtherMinWeight, decfldPricingOtherMaxWeight, decfldPricingOtherPenalty)
    '------------------------------------------------------------
    '''<summary>
    ''' Insert a record into the PricingOtherData table
    ''' </summary>
    ''' <param name="strfldPricingOtherCode">strfldPricingOtherCode</param>
    ''' <param name="intfldPricingOtherMinFat">intfldPricingOtherMinFat</param>
    ''' <param name="intfldPricingOtherMaxFat">intfldPricingOtherMaxFat</param>
    ''' <param name="decfldPricingOtherMinWeight">decfldPricingOtherMinWeight</param>
    ''' <param name="decfldPricingOtherMaxWeight">decfldPricingOtherMaxWeight</param>
    ''' <param name="decfldPricingOtherPenalty">decfldPricingOtherPenalty</param>
    Friend Shared Sub Insert( _
            ByVal strfldPricingOtherCode As String, _
            ByVal intfldPricingOtherMinFat As Integer, _
            ByVal intfldPricingOtherMaxFat As Integer, _
            ByVal decfldPricingOtherMinWeight As Decimal, _
            ByVal decfldPricingOtherMaxWeight As Decimal, _
            ByVal decfldPricingOtherPenalty As Decimal)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------

        Dim strSQL As String
        ' The column list and VALUES list must stay in the same order. All six values come from
        ' the caller, including every key column.
        strSQL = "INSERT INTO [PricingOtherData] " & _
                 "([fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], " & _
                   "[fldPricingOtherMaxWeight], [fldPricingOtherPenalty]) " & _
                 "VALUES (@fldPricingOtherCode, @fldPricingOtherMinFat, @fldPricingOtherMaxFat, @fldPricingOtherMinWeight, " & _
                   "@fldPricingOtherMaxWeight, @fldPricingOtherPenalty)"

        ' Every failure below reaches the caller as an ApplicationException with the original
        ' exception as InnerException. That includes a failed open, a timeout or a row the table
        ' rejects, such as a duplicate key. Check InnerException for the SQL error number.
        Try
            '---------------------------------------------------------
            '   Create the database objects and parameters. Open db 
            '   connection.
            '---------------------------------------------------------
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Each call opens its own pooled connection with no transaction. The statement
                ' therefore commits by itself, and several such calls are not atomic as a group.
                cnPcs.Open()

                Using cmPcs As New SqlCommand(strSQL, cnPcs)
                    ' The timeout is 30 seconds. When it expires, SqlException is raised and
                    ' wrapped like any other failure.
                    cmPcs.CommandTimeout = 30

                    '-----------------------------------------------------
                    '   Bind values to SQL command object which will be 
                    '   used to run the SQL for the record insertion.
                    '-----------------------------------------------------
                    cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                    ' The code parameter above has no size, so SqlClient sizes it from the value.
                    ' A code of Nothing, unlike DBNull.Value, leaves the parameter unsent, and the
                    ' statement fails.
                    cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = intfldPricingOtherMinFat
                    cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = intfldPricingOtherMaxFat
                    ' Money keeps four decimal places and covers about plus or minus 922 trillion.
                    ' A weight outside that range fails at execution.
                    cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = decfldPricingOtherMinWeight
                    cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = decfldPricingOtherMaxWeight
                    cmPcs.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = decfldPricingOtherPenalty

                    cmPcs.ExecuteNonQuery()
                End Using 'cmPcs
                ' End Using also closes the connection. It is released even when ExecuteNonQuery
                ' throws and this line is skipped.
                cnPcs.Close()
            End Using 'cnPcs
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unwrapped. VB tests Catch clauses in order, so this
            ' clause must stay ahead of the general one, or the abort would be wrapped.
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Insert: Error inserting record to table ""PricingOtherData"": " & _
                ex.Message, _
                ex)

        Finally

        End Try

    End Sub

    '''<summary>
    ''' Table dependent on manually generated key values
    ''' Insert a record into the PricingOtherData table
    ''' </summary>
    ''' <param name="drRow">A populated clsDrPricingOtherData object to use as data source.</param>
    Friend Shared Sub InsertManualKeys( _
            ByVal drRow As clsDbPricingOtherData.clsDrPricingOtherData)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------
        Dim strSQL As String
        ' This is the same statement as Insert; only the value source differs, with values read
        ' from drRow.
        strSQL = "INSERT INTO [PricingOtherData] " & _
                 "([fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], " & _
                   "[fldPricingOtherMaxWeight], [fldPricingOtherPenalty]) " & _
                 "VALUES (@fldPricingOtherCode, @fldPricingOtherMinFat, @fldPricingOtherMaxFat, @fldPricingOtherMinWeight, " & _
                   "@fldPricingOtherMaxWeight, @fldPricingOtherPenalty)"

        ' Failures, including a drRow of Nothing or a rejected row, return as ApplicationException
        ' with the original as InnerException.
        Try

            '---------------------------------------------------------
            '   Create the database objects and parameters. Open db 
            '   connection.
            '---------------------------------------------------------
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' The insert commits as soon as it runs. For several rows that must succeed or
                ' fail together, use the transaction overload.
                cnPcs.Open()

                Using cmPcs As New SqlCommand(strSQL, cnPcs)
                    cmPcs.CommandTimeout = 30

                    '-----------------------------------------------------
                    '   Bind values to SQL command object which will be 
                    '   used to run the SQL for the record insertion.
                    '-----------------------------------------------------
                    cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPricingOtherCode)
                    ' Values are read from drRow through the column-name constants and passed on
                    ' unchanged. A DBNull item goes to the server as NULL. An item that does not
                    ' convert to the declared SqlDbType fails at execution. A drRow of Nothing
                    ' fails here, before anything is sent.
                    cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = drRow.Item(FieldNamefldPricingOtherMinFat)
                    cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = drRow.Item(FieldNamefldPricingOtherMaxFat)
                    cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherMinWeight)
                    cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherMaxWeight)
                    cmPcs.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherPenalty)

                    cmPcs.ExecuteNonQuery()
                End Using 'cmPcs
                cnPcs.Close()
            End Using 'cnPcs
        Catch ex As Threading.ThreadAbortException
            ' This must stay before the general Catch so that an abort is not turned into an
            ' ApplicationException.
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Insert: Error inserting record to table ""PricingOtherData"": " & _
             ex.Message, _
             ex)

        Finally

        End Try
    End Sub

    '------------------------------------------------------------
    '   DbPricingOtherData.Insert(scConnection, strfldPricingOtherCode, intfldPricingOtherMinFat, intfldPricingOtherMaxFat, decfldPricingOtherMinWeight, decfldPricingOtherMaxWeight, decfldPricingOtherPenalty)
    '------------------------------------------------------------
    '''<summary>
    ''' Insert a record into the PricingOtherData table using a supplied connection
    ''' </summary>
    ''' <remarks>
    ''' The connection must be supplied and valid. This supports the use of connection
    ''' pooling by allowing the caller to be responsible for opening, closing
    ''' and supplying the connection that is used.
    ''' The transaction is the responsibility of the caller. This allows the use of
    ''' this code with the system transaction coordinator (as used by ADO.NET).
    ''' </remarks>
    ''' <param name="scConnection">An active SQL connection</param>
    ''' <param name="strfldPricingOtherCode">Pass on to SQL command</param>
    ''' <param name="intfldPricingOtherMinFat">Pass on to SQL command</param>
    ''' <param name="intfldPricingOtherMaxFat">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherMinWeight">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherMaxWeight">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherPenalty">Pass on to SQL command</param>
    Friend Shared Sub Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal strfldPricingOtherCode As String, _
            ByVal intfldPricingOtherMinFat As Integer, _
            ByVal intfldPricingOtherMaxFat As Integer, _
            ByVal decfldPricingOtherMinWeight As Decimal, _
            ByVal decfldPricingOtherMaxWeight As Decimal, _
            ByVal decfldPricingOtherPenalty As Decimal)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------
        Dim strSQL As String
        ' This statement matches the own-connection Insert; only connection handling differs.
        strSQL = "INSERT INTO [PricingOtherData] " & _
                 "([fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], " & _
                   "[fldPricingOtherMaxWeight], [fldPricingOtherPenalty]) " & _
                 "VALUES (@fldPricingOtherCode, @fldPricingOtherMinFat, @fldPricingOtherMaxFat, @fldPricingOtherMinWeight, " & _
                   "@fldPricingOtherMaxWeight, @fldPricingOtherPenalty)"

        ' scConnection must already be open. This method never opens, closes or disposes it. If
        ' the connection has a pending local transaction, ADO.NET refuses a command without that
        ' transaction, so such callers need the transaction overload.
        Try
            '---------------------------------------------------------
            '   Create the database objects and parameters.
            '---------------------------------------------------------
            Using cmPcs As New SqlCommand(strSQL, scConnection)
                ' The same 30-second limit applies. On a shared connection, a timeout does not
                ' close the connection.
                cmPcs.CommandTimeout = 30

                '-----------------------------------------------------
                '   Bind values to SQL command object which will be 
                '   used to run the SQL for the record insertion.
                '-----------------------------------------------------
                cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = intfldPricingOtherMinFat
                cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = intfldPricingOtherMaxFat
                cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = decfldPricingOtherMinWeight
                cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = decfldPricingOtherMaxWeight
                cmPcs.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = decfldPricingOtherPenalty

                cmPcs.ExecuteNonQuery()
            End Using 'cmPcs
        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Insert: Error inserting record to table ""PricingOtherData"": " & _
                ex.Message, _
                ex)

        Finally

        End Try

    End Sub

    '''<summary>
    ''' Table dependent on manually generated key values
    ''' Insert a record into the PricingOtherData table using a supplied connection
    ''' </summary>
    ''' <remarks>
    ''' The connection must be supplied and valid. This supports the use of connection
    ''' pooling by allowing the caller to be responsible for opening, closing
    ''' and supplying the connection that is used.
    ''' The transaction is the responsibility of the caller. This allows the use of
    ''' this code with the system transaction coordinator (as used by ADO.NET).
    ''' </remarks>
    ''' <param name="scConnection">An active SQL connection</param>
    ''' <param name="drRow">A populated clsDrPricingOtherData object to use as data source.</param>
    Friend Shared Sub InsertManualKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal drRow As clsDbPricingOtherData.clsDrPricingOtherData)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------
        Dim strSQL As String
        strSQL = "INSERT INTO [PricingOtherData] " & _
                 "([fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], " & _
                   "[fldPricingOtherMaxWeight], [fldPricingOtherPenalty]) " & _
                 "VALUES (@fldPricingOtherCode, @fldPricingOtherMinFat, @fldPricingOtherMaxFat, @fldPricingOtherMinWeight, " & _
                   "@fldPricingOtherMaxWeight, @fldPricingOtherPenalty)"

        ' The caller owns scConnection, and it must be open. A pending local transaction on it
        ' makes ADO.NET reject this command because no transaction is attached.
        Try
            '---------------------------------------------------------
            '   Create the database objects and parameters.
            '---------------------------------------------------------
            Using cmPcs As New SqlCommand(strSQL, scConnection)
                cmPcs.CommandTimeout = 30

                '-----------------------------------------------------
                '   Bind values to SQL command object which will be 
                '   used to run the SQL for the record insertion.
                '-----------------------------------------------------
                cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPricingOtherCode)
                ' Items are taken by the FieldName constants, so renaming a constant changes which
                ' item is read. DBNull items are sent as NULL.
                cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = drRow.Item(FieldNamefldPricingOtherMinFat)
                cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = drRow.Item(FieldNamefldPricingOtherMaxFat)
                cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherMinWeight)
                cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherMaxWeight)
                cmPcs.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherPenalty)

                cmPcs.ExecuteNonQuery()
            End Using 'cmPcs
        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Insert: Error inserting record to table ""PricingOtherData"": " & _
                ex.Message, _
                ex)

        Finally

        End Try

    End Sub

    '------------------------------------------------------------
    '   DbPricingOtherData.Insert(scConnection, stTransaction, strfldPricingOtherCode, intfldPricingOtherMinFat, intfldPricingOtherMaxFat, decfldPricingOtherMinWeight, decfldPricingOtherMaxWeight, decfldPricingOtherPenalty)
    '------------------------------------------------------------
    '''<summary>
    ''' Insert a record into the PricingOtherData table using a supplied connection and transaction
    ''' </summary>
    ''' <remarks>
    ''' Both the connection and transaction must be supplied and valid. This supports the use of 
    ''' connection pooling and allows the caller to use and share the transaction amoung multiple
    ''' different components and modules.
    ''' </remarks>
    ''' <param name="scConnection">An active SQL connection</param>
    ''' <param name="stTransaction">An active SQL transaction</param>
    ''' <param name="strfldPricingOtherCode">Pass on to SQL command</param>
    ''' <param name="intfldPricingOtherMinFat">Pass on to SQL command</param>
    ''' <param name="intfldPricingOtherMaxFat">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherMinWeight">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherMaxWeight">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherPenalty">Pass on to SQL command</param>
    Friend Shared Sub Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal strfldPricingOtherCode As String, _
            ByVal intfldPricingOtherMinFat As Integer, _
            ByVal intfldPricingOtherMaxFat As Integer, _
            ByVal decfldPricingOtherMinWeight As Decimal, _
            ByVal decfldPricingOtherMaxWeight As Decimal, _
            ByVal decfldPricingOtherPenalty As Decimal)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------

        Dim strSQL As String
        ' This is the same INSERT, run inside the caller's transaction.
        strSQL = "INSERT INTO [PricingOtherData] " & _
                 "([fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], " & _
                   "[fldPricingOtherMaxWeight], [fldPricingOtherPenalty]) " & _
                 "VALUES (@fldPricingOtherCode, @fldPricingOtherMinFat, @fldPricingOtherMaxFat, @fldPricingOtherMinWeight, " & _
                   "@fldPricingOtherMaxWeight, @fldPricingOtherPenalty)"

        ' stTransaction must have been started on scConnection, or ADO.NET refuses the command. A
        ' failure is thrown to the caller, not rolled back here; commit and rollback stay with the
        ' caller.
        Try
            '---------------------------------------------------------
            '   Create the database objects and parameters.
            '---------------------------------------------------------
            Using cmPcs As New SqlCommand(strSQL, scConnection, stTransaction)
                ' If the 30-second limit expires inside the caller's transaction, the transaction
                ' stays open for the caller to resolve.
                cmPcs.CommandTimeout = 30

                '-----------------------------------------------------
                '   Bind values to SQL command object which will be 
                '   used to run the SQL for the record insertion.
                '-----------------------------------------------------
                cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = intfldPricingOtherMinFat
                cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = intfldPricingOtherMaxFat
                cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = decfldPricingOtherMinWeight
                cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = decfldPricingOtherMaxWeight
                cmPcs.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = decfldPricingOtherPenalty

                cmPcs.ExecuteNonQuery()
            End Using 'cmPcs
        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Insert: Error inserting record to table ""PricingOtherData"": " & _
                ex.Message, _
                ex)

        Finally

        End Try

    End Sub

    '''<summary>
    ''' Table dependent on manually generated key values
    ''' Insert a record into the PricingOtherData table using a supplied connection and transaction
    ''' </summary>
    ''' <remarks>
    ''' Both the connection and transaction must be supplied and valid. This supports the use of 
    ''' connection pooling and allows the caller to use and share the transaction amoung multiple
    ''' different components and modules.
    ''' </remarks>
    ''' <param name="scConnection">An active SQL connection</param>
    ''' <param name="stTransaction">An active SQL transaction</param>
    ''' <param name="drRow">A populated clsDrPricingOtherData object to use as data source.</param>
    Friend Shared Sub InsertManualKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDbPricingOtherData.clsDrPricingOtherData)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------
        Dim strSQL As String
        strSQL = "INSERT INTO [PricingOtherData] " & _
                 "([fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], " & _
                   "[fldPricingOtherMaxWeight], [fldPricingOtherPenalty]) " & _
                 "VALUES (@fldPricingOtherCode, @fldPricingOtherMinFat, @fldPricingOtherMaxFat, @fldPricingOtherMinWeight, " & _
                   "@fldPricingOtherMaxWeight, @fldPricingOtherPenalty)"

        ' The transaction must belong to scConnection. An error leaves the transaction as it is,
        ' and the caller decides whether to roll back.
        Try
            '---------------------------------------------------------
            '   Create the database objects and parameters.
            '---------------------------------------------------------
            Using cmPcs As New SqlCommand(strSQL, scConnection, stTransaction)
                cmPcs.CommandTimeout = 30

                '-----------------------------------------------------
                '   Bind values to SQL command object which will be 
                '   used to run the SQL for the record insertion.
                '-----------------------------------------------------
                cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPricingOtherCode)
                ' Each item is looked up by column-name constant and sent as stored in drRow, with
                ' DBNull becoming NULL.
                cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = drRow.Item(FieldNamefldPricingOtherMinFat)
                cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = drRow.Item(FieldNamefldPricingOtherMaxFat)
                cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherMinWeight)
                cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherMaxWeight)
                cmPcs.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherPenalty)

                cmPcs.ExecuteNonQuery()
            End Using 'cmPcs
        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Insert: Error inserting record to table ""PricingOtherData"": " & _
                ex.Message, _
                ex)

        Finally

        End Try

    End Sub

#End Region

#Region "   Update"

    '------------------------------------------------------------
    '   DbPricingOtherData.Update(strfldPricingOtherCode, intfldPricingOtherMinFat, intfldPricingOtherMaxFat, decfldPricingOtherMinWeight, decfldPricingOtherMaxWeight, decfldPricingOtherPenalty)
    '------------------------------------------------------------
    '''<summary>
    ''' Update a record in the PricingOtherData table
    ''' </summary>
    ''' <remarks>
    ''' Key based on primary key.
    ''' </remarks>
    ''' <param name="strfldPricingOtherCode">Pass on to SQL command</param>
    ''' <param name="intfldPricingOtherMinFat">Pass on to SQL command</param>
    ''' <param name="intfldPricingOtherMaxFat">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherMinWeight">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherMaxWeight">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherPenalty">Pass on to SQL command</param>
    Friend Shared Sub Update( _
            ByVal strfldPricingOtherCode As String, _
            ByVal intfldPricingOtherMinFat As Integer, _
            ByVal intfldPricingOtherMaxFat As Integer, _
            ByVal decfldPricingOtherMinWeight As Decimal, _
            ByVal decfldPricingOtherMaxWeight As Decimal, _
            ByVal decfldPricingOtherPenalty As Decimal)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------
        Dim strSQL As String
        ' Only the penalty is written. The code, both fat bounds and both weight bounds act as the
        ' row key and must match the stored values exactly. A range cannot be changed through this
        ' statement.
        strSQL = "UPDATE [PricingOtherData] " & _
                 "SET [fldPricingOtherPenalty] = @fldPricingOtherPenalty " & _
                 "WHERE [fldPricingOtherCode] = @fldPricingOtherCode " & _
                 "AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat " & _
                 "AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat " & _
                 "AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight " & _
                 "AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

        ' A connection, timeout or SQL error is wrapped in ApplicationException, and the original
        ' stays in InnerException.
        Try
            '---------------------------------------------------------
            '   Create the database objects and parameters. Open db 
            '   connection.
            '---------------------------------------------------------
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' This update runs in its own connection and commits immediately, apart from any
                ' transaction the caller may hold elsewhere.
                cnPcs.Open()

                Using cmPcs As New SqlCommand(strSQL, cnPcs)
                    cmPcs.CommandTimeout = 30

                    '-----------------------------------------------------
                    '   Bind values to SQL command object which will be 
                    '   used to run the update.
                    '-----------------------------------------------------
                    cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                    cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = intfldPricingOtherMinFat
                    cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = intfldPricingOtherMaxFat
                    ' The key weights are compared with the stored money values by equality, so
                    ' they must match to four decimal places.
                    cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = decfldPricingOtherMinWeight
                    cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = decfldPricingOtherMaxWeight
                    cmPcs.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = decfldPricingOtherPenalty

                    ' The affected-row count is not checked. A key that matches no row changes
                    ' nothing and raises no error. A key that matches several rows changes all of
                    ' them.
                    cmPcs.ExecuteNonQuery()
                End Using 'cmPcs
                cnPcs.Close()
            End Using 'cnPcs
        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Update: Error updating record in table ""PricingOtherData"": " & _
                ex.Message, _
                ex)

        Finally

        End Try

    End Sub

    '''<summary>
    ''' Update a record in the PricingOtherData table using a data row
    ''' </summary>
    ''' <remarks>
    ''' Key based on primary key.
    ''' </remarks>
    ''' <param name="drRow">A populated clsDrPricingOtherData object to use as data source.</param>
    Friend Shared Sub Update( _
            ByVal drRow As clsDbPricingOtherData.clsDrPricingOtherData)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------
        Dim strSQL As String
        ' This matches the value-based Update; the key and penalty are read from drRow.
        strSQL = "UPDATE [PricingOtherData] " & _
                 "SET [fldPricingOtherPenalty] = @fldPricingOtherPenalty " & _
                 "WHERE [fldPricingOtherCode] = @fldPricingOtherCode " & _
                 "AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat " & _
                 "AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat " & _
                 "AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight " & _
                 "AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

        Try
            '---------------------------------------------------------
            '   Create the database objects and parameters. Open db 
            '   connection.
            '---------------------------------------------------------
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' The update commits on its own connection and is not part of any caller
                ' transaction.
                cnPcs.Open()

                Using cmPcs As New SqlCommand(strSQL, cnPcs)
                    cmPcs.CommandTimeout = 30

                    '-----------------------------------------------------
                    '   Bind values to SQL command object which will be 
                    '   used to run the update.
                    '-----------------------------------------------------
                    cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPricingOtherCode)
                    ' Both the key and the new penalty come from drRow, so the key items must
                    ' still hold the stored values for the row to be found.
                    cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = drRow.Item(FieldNamefldPricingOtherMinFat)
                    cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = drRow.Item(FieldNamefldPricingOtherMaxFat)
                    cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherMinWeight)
                    cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherMaxWeight)
                    cmPcs.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherPenalty)

                    ' As in the value overload, a key that matches no row is not reported, and
                    ' every row that matches gets the new penalty.
                    cmPcs.ExecuteNonQuery()
                End Using 'cmPcs
                cnPcs.Close()
            End Using 'cnPcs
        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Update: Error updating record in table ""PricingOtherData"": " & _
                ex.Message, _
                ex)

        Finally

        End Try

    End Sub

    '------------------------------------------------------------
    '   DbPricingOtherData.Update(strfldPricingOtherCode, intfldPricingOtherMinFat, intfldPricingOtherMaxFat, decfldPricingOtherMinWeight, decfldPricingOtherMaxWeight, aspParams)
    '------------------------------------------------------------
    '''<summary>
    ''' Update a record in the PricingOtherData table using explicitly supplied changed values
    ''' </summary>
    ''' <remarks>
    ''' Key based on primary key.
    ''' </remarks>
    '''<param name="strfldPricingOtherCode">Pass on to SQL command</param>
    '''<param name="intfldPricingOtherMinFat">Pass on to SQL command</param>
    '''<param name="intfldPricingOtherMaxFat">Pass on to SQL command</param>
    '''<param name="decfldPricingOtherMinWeight">Pass on to SQL command</param>
    '''<param name="decfldPricingOtherMaxWeight">Pass on to SQL command</param>
    '''<param name="aspParams">changed values using the @param notation for the fields to be changed.
    ''' Each parameter name becomes a SET column of the generated UPDATE statement.
    ''' </param>
    Friend Shared Sub Update( _
            ByVal strfldPricingOtherCode As String, _
            ByVal intfldPricingOtherMinFat As Integer, _
            ByVal intfldPricingOtherMaxFat As Integer, _
            ByVal decfldPricingOtherMinWeight As Decimal, _
            ByVal decfldPricingOtherMaxWeight As Decimal, _
            ByVal ParamArray aspParams() As SqlParameter)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------
        Dim strSQL As String
        ' The SET list is built before any connection is opened, so a badly named parameter fails
        ' without reaching the database.
        Dim listParameters As New List(Of String)
        Try
            '-----------------------------------------------------
            '   Build the Update Set list base on the passed parameters
            '-----------------------------------------------------
            For Each spCurrent As SqlParameter In aspParams
                ' make sure "@" is included in name and build the UPDATE SET list
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller gets it wrapped in the general
                    ' Update ApplicationException, with this exception as InnerException. No
                    ' connection has been opened yet when it is raised.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                Else
                    ' Each parameter name becomes a column name. For example,
                    ' "@fldPricingOtherPenalty" turns into "[fldPricingOtherPenalty] =
                    ' @fldPricingOtherPenalty". TrimStart removes every leading "@", so what
                    ' remains must be a real column name in PricingOtherData, or the server
                    ' rejects the statement.
                    listParameters.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {CChar("@")}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            ' If no parameters are supplied, the SET list is empty and the server refuses the
            ' statement, so at least one parameter is required. Only the named columns change. The
            ' five key columns in WHERE must equal the stored values exactly.
            strSQL = "UPDATE [PricingOtherData] " & _
                     "SET " & String.Join(", ", listParameters.ToArray) & " " & _
                     "WHERE [fldPricingOtherCode] = @fldPricingOtherCode " & _
                     "AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat " & _
                     "AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat " & _
                     "AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight " & _
                     "AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
            '---------------------------------------------------------
            '   Create the database objects and parameters. Open db 
            '   connection.
            '---------------------------------------------------------
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' The statement commits alone on this connection, so it cannot be rolled back
                ' together with other work.
                cnPcs.Open()

                Using cmPcs As New SqlCommand(strSQL, cnPcs)
                    cmPcs.CommandTimeout = 30

                    '-----------------------------------------------------
                    '   Bind key values to SQL command object which will be 
                    '   used to run the update.
                    '-----------------------------------------------------
                    cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                    cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = intfldPricingOtherMinFat
                    cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = intfldPricingOtherMaxFat
                    cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = decfldPricingOtherMinWeight
                    cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = decfldPricingOtherMaxWeight

                    '-----------------------------------------------------
                    '   Bind update value (actual parameters passed) to SQL command object. 
                    '-----------------------------------------------------
                    cmPcs.Parameters.AddRange(aspParams)

                    ' The supplied parameters are added after the five key parameters. One that
                    ' reuses a key name gives the command two parameters with the same name. The
                    ' caller's SqlParameter objects now belong to this command's collection.
                    ' ADO.NET allows a parameter in only one collection, so the same objects
                    ' cannot be added to another command.
                    cmPcs.ExecuteNonQuery()
                End Using 'cmPcs
                cnPcs.Close()
            End Using 'cnPcs
        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Update: Error updating record in table ""PricingOtherData"": " & _
                ex.Message, _
                ex)

        Finally

        End Try

    End Sub

    '------------------------------------------------------------
    '   DbPricingOtherData.Update(scConnection, strfldPricingOtherCode, intfldPricingOtherMinFat, intfldPricingOtherMaxFat, decfldPricingOtherMinWeight, decfldPricingOtherMaxWeight, decfldPricingOtherPenalty)
    '------------------------------------------------------------
    '''<summary>
    ''' Update a record in the PricingOtherData table using a supplied connection
    ''' </summary>
    ''' <remarks>
    ''' The connection must be supplied and valid. This supports the use of connection
    ''' pooling by allowing the caller to be responsible for opening, closing
    ''' and supplying the connection that is used.
    ''' The transaction is the responsibility of the caller. This allows the use of
    ''' this code with the system transaction coordinator (as used by ADO.NET).
    ''' Key based on primary key.
    ''' </remarks>
    ''' <param name="scConnection">An active SQL connection</param>
    ''' <param name="strfldPricingOtherCode">Pass on to SQL command</param>
    ''' <param name="intfldPricingOtherMinFat">Pass on to SQL command</param>
    ''' <param name="intfldPricingOtherMaxFat">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherMinWeight">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherMaxWeight">Pass on to SQL command</param>
    ''' <param name="decfldPricingOtherPenalty">Pass on to SQL command</param>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal strfldPricingOtherCode As String, _
            ByVal intfldPricingOtherMinFat As Integer, _
            ByVal intfldPricingOtherMaxFat As Integer, _
            ByVal decfldPricingOtherMinWeight As Decimal, _
            ByVal decfldPricingOtherMaxWeight As Decimal, _
            ByVal decfldPricingOtherPenalty As Decimal)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------
        Dim strSQL As String
        ' Only the penalty changes. The five key values must match the stored row exactly.
        strSQL = "UPDATE [PricingOtherData] " & _
                 "SET [fldPricingOtherPenalty] = @fldPricingOtherPenalty " & _
                 "WHERE [fldPricingOtherCode] = @fldPricingOtherCode " & _
                 "AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat " & _
                 "AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat " & _
                 "AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight " & _
                 "AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

        ' The connection must be open and is left open afterwards. On a connection with a pending
        ' local transaction, use the transaction overload instead, or the command is refused.
        Try
            '---------------------------------------------------------
            '   Create the database objects and parameters.
            '---------------------------------------------------------
            Using cmPcs As New SqlCommand(strSQL, scConnection)
                cmPcs.CommandTimeout = 30

                '-----------------------------------------------------
                '   Bind values to SQL command object which will be 
                '   used to run the update.
                '-----------------------------------------------------
                cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
                cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = intfldPricingOtherMinFat
                cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = intfldPricingOtherMaxFat
                cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = decfldPricingOtherMinWeight
                cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = decfldPricingOtherMaxWeight
                cmPcs.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = decfldPricingOtherPenalty

                ' The row count is ignored here too, so a missing row goes unnoticed by the
                ' caller.
                cmPcs.ExecuteNonQuery()
            End Using 'cmPcs
        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Update: Error updating record in table ""PricingOtherData"": " & _
                ex.Message, _
                ex)

        Finally

        End Try

    End Sub

    '''<summary>
    ''' Update a record in the PricingOtherData table using a data row and supplied connection
    ''' </summary>
    ''' <remarks>
    ''' The connection must be supplied and valid. This supports the use of connection
    ''' pooling by allowing the caller to be responsible for opening, closing
    ''' and supplying the connection that is used.
    ''' The transaction is the responsibility of the caller. This allows the use of
    ''' this code with the system transaction coordinator (as used by ADO.NET).
    ''' Key based on primary key.
    ''' </remarks>
    ''' <param name="scConnection">An active SQL connection</param>
    ''' <param name="drRow">A populated clsDrPricingOtherData object to use as data source.</param>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal drRow As clsDbPricingOtherData.clsDrPricingOtherData)

        '--------------------------------------------------------
        '   Setup
        '--------------------------------------------------------
        Dim strSQL As String
        strSQL = "UPDATE [PricingOtherData] " & _
                 "SET [fldPricingOtherPenalty] = @fldPricingOtherPenalty " & _
                 "WHERE [fldPricingOtherCode] = @fldPricingOtherCode " & _
                 "AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat " & _
                 "AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat " & _
                 "AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight " & _
                 "AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

        ' The caller opens and closes scConnection. This command carries no transaction, so it
        ' fails on a connection that has a local transaction pending.
        Try
            '---------------------------------------------------------
            '   Create the database objects and parameters.
            '---------------------------------------------------------
            Using cmPcs As New SqlCommand(strSQL, scConnection)
                cmPcs.CommandTimeout = 30

                '-----------------------------------------------------
                '   Bind values to SQL command object which will be 
                '   used to run the update.
                '-----------------------------------------------------
                cmPcs.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPricingOtherCode)
                ' The key items in drRow must equal the stored row exactly; only the penalty item
                ' is written.
                cmPcs.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = drRow.Item(FieldNamefldPricingOtherMinFat)
                cmPcs.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = drRow.Item(FieldNamefldPricingOtherMaxFat)
                cmPcs.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherMinWeight)
                cmPcs.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherMaxWeight)
                cmPcs.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = drRow.Item(FieldNamefldPricingOtherPenalty)

                ' The row count is ignored, so a key that matches nothing leaves the table
                ' unchanged without an error.
                cmPcs.ExecuteNonQuery()
            End Using 'cmPcs
        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            '-----------------------------------------------------
            '   An exception happened. Throw an error for the 
            '   caller to handle.
            '-----------------------------------------------------
            Throw New System.ApplicationException("clsDbPricingOtherData.Update: Error updating record in table ""PricingOtherData"": " & _
                ex.Message, _
                ex)

        Finally

        End Try

    End Sub

#End Region

End Class
