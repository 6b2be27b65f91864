' Writes and reads records of the MSAMuscle table in SQL Server through parameterized commands,
' keyed on the fldMSAMuscleCode column. The three Update overloads run on a connection and
' optional transaction that the caller supplies, and they never open or close that connection, so
' several updates can share one transaction. They take the new values as typed arguments, as a
' typed row, or as a caller-chosen set of SqlParameter objects. The two GetDataRow functions
' instead open their own connection from modGlobals.Connection.PcsConnectionString, load the
' matching records into a clsDtMSAMuscle table and return its first row, or Nothing when none
' match. Every method lets a ThreadAbortException pass through as it is and wraps any other
' failure in an ApplicationException whose message names the method and table, with the original
' error as its inner exception.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbMSAMuscle

#Region "Table Field Name Constants"

#End Region

#Region "Update Methods"

    ''*****************************
    ''* UPDATE FUNCTIONS
    ''*****************************

    '''<summary>Updates a record in the "MSAMuscle" table with the given field values.</summary>
    '''<param name="scConnection">An open database connection for this database transaction.</param>
    '''<param name="stTransaction">An optional transaction or nothing.</param>
    '''<param name="strfldMSAMuscleCode">FieldDisplayName: Code, Limits: , IsUserDefined: False</param>
    '''<param name="intfldMSAMuscleHAMNo">FieldDisplayName: HAMNo, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleATH">FieldDisplayName: ATH, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleTCH">FieldDisplayName: TCH, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleTSH">FieldDisplayName: TSH, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleTLH">FieldDisplayName: TLH, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleTXH">FieldDisplayName: TXH, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleATA">FieldDisplayName: ATA, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleTCA">FieldDisplayName: TCA, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleTSA">FieldDisplayName: TSA, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleTLA">FieldDisplayName: TLA, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleTXA">FieldDisplayName: TXA, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleEPBI">FieldDisplayName: EPBI, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleUOSS">FieldDisplayName: UOSS, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleUMB">FieldDisplayName: UMB, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleSEX">FieldDisplayName: SEX, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleMFV">FieldDisplayName: MFV, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleHGPC">FieldDisplayName: HGPC, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleBaseGRL">FieldDisplayName: GRL, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleBaseRST">FieldDisplayName: RST, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleBaseSFR">FieldDisplayName: SFR, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleBaseTSL">FieldDisplayName: TSL, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleBaseSCT">FieldDisplayName: SCT, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleBaseCRN">FieldDisplayName: CRN, Limits: , IsUserDefined: False</param>
    '''<param name="intfldMSAMuscleIndex">FieldDisplayName: MO, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleBaseSSB">FieldDisplayName: SSB, Limits: , IsUserDefined: False</param>
    '''<param name="decfldMSAMuscleBaseYAK">FieldDisplayName: YAK, Limits: , IsUserDefined: False</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal strfldMSAMuscleCode As String, _
                                  ByVal intfldMSAMuscleHAMNo As Integer, _
                                  ByVal decfldMSAMuscleATH As Decimal, _
                                  ByVal decfldMSAMuscleTCH As Decimal, _
                                  ByVal decfldMSAMuscleTSH As Decimal, _
                                  ByVal decfldMSAMuscleTLH As Decimal, _
                                  ByVal decfldMSAMuscleTXH As Decimal, _
                                  ByVal decfldMSAMuscleATA As Decimal, _
                                  ByVal decfldMSAMuscleTCA As Decimal, _
                                  ByVal decfldMSAMuscleTSA As Decimal, _
                                  ByVal decfldMSAMuscleTLA As Decimal, _
                                  ByVal decfldMSAMuscleTXA As Decimal, _
                                  ByVal decfldMSAMuscleEPBI As Decimal, _
                                  ByVal decfldMSAMuscleUOSS As Decimal, _
                                  ByVal decfldMSAMuscleUMB As Decimal, _
                                  ByVal decfldMSAMuscleSEX As Decimal, _
                                  ByVal decfldMSAMuscleMFV As Decimal, _
                                  ByVal decfldMSAMuscleHGPC As Decimal, _
                                  ByVal decfldMSAMuscleBaseGRL As Nullable(Of Decimal), _
                                  ByVal decfldMSAMuscleBaseRST As Nullable(Of Decimal), _
                                  ByVal decfldMSAMuscleBaseSFR As Nullable(Of Decimal), _
                                  ByVal decfldMSAMuscleBaseTSL As Nullable(Of Decimal), _
                                  ByVal decfldMSAMuscleBaseSCT As Nullable(Of Decimal), _
                                  ByVal decfldMSAMuscleBaseCRN As Nullable(Of Decimal), _
                                  ByVal intfldMSAMuscleIndex As Nullable(Of Integer), _
                                  ByVal decfldMSAMuscleBaseSSB As Nullable(Of Decimal), _
                                  ByVal decfldMSAMuscleBaseYAK As Nullable(Of Decimal))

        ' The statement rewrites all 26 non-key columns of the one record whose fldMSAMuscleCode
        ' equals the code argument, so a caller changing a single value must still pass the
        ' current values of every other column. The key column is only matched, never assigned, so
        ' this overload cannot change a record's code. ExecuteNonQuery's row count is not checked,
        ' so a code that matches no record completes without error and changes nothing.
        Const strSQL As String = "UPDATE [MSAMuscle] " & _
                    "SET [fldMSAMuscleHAMNo] = @fldMSAMuscleHAMNo, " & _
                    "[fldMSAMuscleATH] = @fldMSAMuscleATH, " & _
                    "[fldMSAMuscleTCH] = @fldMSAMuscleTCH, " & _
                    "[fldMSAMuscleTSH] = @fldMSAMuscleTSH, " & _
                    "[fldMSAMuscleTLH] = @fldMSAMuscleTLH, " & _
                    "[fldMSAMuscleTXH] = @fldMSAMuscleTXH, " & _
                    "[fldMSAMuscleATA] = @fldMSAMuscleATA, " & _
                    "[fldMSAMuscleTCA] = @fldMSAMuscleTCA, " & _
                    "[fldMSAMuscleTSA] = @fldMSAMuscleTSA, " & _
                    "[fldMSAMuscleTLA] = @fldMSAMuscleTLA, " & _
                    "[fldMSAMuscleTXA] = @fldMSAMuscleTXA, " & _
                    "[fldMSAMuscleEPBI] = @fldMSAMuscleEPBI, " & _
                    "[fldMSAMuscleUOSS] = @fldMSAMuscleUOSS, " & _
                    "[fldMSAMuscleUMB] = @fldMSAMuscleUMB, " & _
                    "[fldMSAMuscleSEX] = @fldMSAMuscleSEX, " & _
                    "[fldMSAMuscleMFV] = @fldMSAMuscleMFV, " & _
                    "[fldMSAMuscleHGPC] = @fldMSAMuscleHGPC, " & _
                    "[fldMSAMuscleBaseGRL] = @fldMSAMuscleBaseGRL, " & _
                    "[fldMSAMuscleBaseRST] = @fldMSAMuscleBaseRST, " & _
                    "[fldMSAMuscleBaseSFR] = @fldMSAMuscleBaseSFR, " & _
                    "[fldMSAMuscleBaseTSL] = @fldMSAMuscleBaseTSL, " & _
                    "[fldMSAMuscleBaseSCT] = @fldMSAMuscleBaseSCT, " & _
                    "[fldMSAMuscleBaseCRN] = @fldMSAMuscleBaseCRN, " & _
                    "[fldMSAMuscleIndex] = @fldMSAMuscleIndex, " & _
                    "[fldMSAMuscleBaseSSB] = @fldMSAMuscleBaseSSB, " & _
                    "[fldMSAMuscleBaseYAK] = @fldMSAMuscleBaseYAK " & _
                    "WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

        ' Building the command and executing it both sit inside this block, so any error leaves
        ' the method only in the forms set by the catch clauses below.
        Try

            ' Passing stTransaction enlists the command in the caller's transaction. SqlClient
            ' requires this whenever the connection has a pending local transaction, and it
            ' accepts Nothing when there is none. The Using block disposes only the command and
            ' leaves the connection open for the caller.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)

                ' SqlParameter objects should always be used in order to avoid SQL Injection attacks, except in cases where a non-zero length string is guaranteed.
                cmdToExecute.CommandTimeout = 30
                ' The VarChar parameter has no size, so SqlClient takes its length from the code
                ' passed in. SqlClient binds parameters by name, so the order in which they are
                ' added need not match their order in the statement.
                cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                cmdToExecute.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = intfldMSAMuscleHAMNo
                ' Decimal arguments are sent as SQL money, which keeps four decimal places. Digits
                ' beyond the fourth do not reach the database, and values outside the money range
                ' make the call fail.
                cmdToExecute.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = decfldMSAMuscleATH
                cmdToExecute.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = decfldMSAMuscleTCH
                cmdToExecute.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = decfldMSAMuscleTSH
                cmdToExecute.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = decfldMSAMuscleTLH
                cmdToExecute.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = decfldMSAMuscleTXH
                cmdToExecute.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = decfldMSAMuscleATA
                cmdToExecute.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = decfldMSAMuscleTCA
                cmdToExecute.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = decfldMSAMuscleTSA
                cmdToExecute.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = decfldMSAMuscleTLA
                cmdToExecute.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = decfldMSAMuscleTXA
                cmdToExecute.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = decfldMSAMuscleEPBI
                cmdToExecute.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = decfldMSAMuscleUOSS
                cmdToExecute.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = decfldMSAMuscleUMB
                cmdToExecute.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = decfldMSAMuscleSEX
                cmdToExecute.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = decfldMSAMuscleMFV
                cmdToExecute.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = decfldMSAMuscleHGPC

                ' This field should be nullable in database, so set value to DbNull
                If Not decfldMSAMuscleBaseGRL.HasValue Then
                    ' A Nullable with no value boxes to Nothing, and SqlClient treats a parameter
                    ' whose Value is Nothing as not supplied and rejects the statement. An empty
                    ' argument is therefore sent explicitly as DBNull.Value so that a database
                    ' NULL is stored. Each of the nine nullable arguments below follows this same
                    ' pattern.
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' When a value is present, it is boxed as a plain Decimal; for example, 12.5
                    ' is stored as money 12.5000.
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = decfldMSAMuscleBaseGRL
                End If

                ' This field should be nullable in database, so set value to DbNull
                If Not decfldMSAMuscleBaseRST.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = decfldMSAMuscleBaseRST
                End If

                ' This field should be nullable in database, so set value to DbNull
                If Not decfldMSAMuscleBaseSFR.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = decfldMSAMuscleBaseSFR
                End If

                ' This field should be nullable in database, so set value to DbNull
                If Not decfldMSAMuscleBaseTSL.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = decfldMSAMuscleBaseTSL
                End If

                ' This field should be nullable in database, so set value to DbNull
                If Not decfldMSAMuscleBaseSCT.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = decfldMSAMuscleBaseSCT
                End If

                ' This field should be nullable in database, so set value to DbNull
                If Not decfldMSAMuscleBaseCRN.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = decfldMSAMuscleBaseCRN
                End If

                ' This field should be nullable in database, so set value to DbNull
                If Not intfldMSAMuscleIndex.HasValue Then
                    ' fldMSAMuscleIndex is the only nullable column sent as Int rather than money,
                    ' so its value is passed without any rounding to four places.
                    cmdToExecute.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = intfldMSAMuscleIndex
                End If

                ' This field should be nullable in database, so set value to DbNull
                If Not decfldMSAMuscleBaseSSB.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = decfldMSAMuscleBaseSSB
                End If

                ' This field should be nullable in database, so set value to DbNull
                If Not decfldMSAMuscleBaseYAK.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = decfldMSAMuscleBaseYAK
                End If

                ' When stTransaction is given, the change becomes lasting only once the caller
                ' commits it, and a rollback undoes it. Without a transaction, the change takes
                ' effect as soon as this call returns.
                cmdToExecute.ExecuteNonQuery()

            End Using


        Catch ex As Threading.ThreadAbortException
            ' Throw with no operand rethrows the abort with its original stack trace. Catching it
            ' first keeps the general handler below from wrapping it.
            Throw
        Catch ex As Exception
            ' Any other error, such as a server failure, a timeout after the 30 seconds set above
            ' or a constraint violation, is wrapped so that callers see the method and table in
            ' the message. The original exception stays available as InnerException.
            Throw New ApplicationException("clsDbMSAMuscle.Update: Error updating record in table ""MSAMuscle"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>Updates a record in the "MSAMuscle" table with values from a data row parameter.</summary>
    '''<param name="scConnection">An open database connection for this database transaction.</param>
    '''<param name="stTransaction">An optional transaction or nothing.</param>
    '''<param name="drRow">Data row with the values to update.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal drRow As clsDrMSAMuscle)

        ' This is the same statement as in the argument-based overload, but each overload holds
        ' its own constant. Both copies must be changed together when columns are added or
        ' renamed.
        Const strSQL As String = "UPDATE [MSAMuscle] " & _
                    "SET [fldMSAMuscleHAMNo] = @fldMSAMuscleHAMNo, " & _
                    "[fldMSAMuscleATH] = @fldMSAMuscleATH, " & _
                    "[fldMSAMuscleTCH] = @fldMSAMuscleTCH, " & _
                    "[fldMSAMuscleTSH] = @fldMSAMuscleTSH, " & _
                    "[fldMSAMuscleTLH] = @fldMSAMuscleTLH, " & _
                    "[fldMSAMuscleTXH] = @fldMSAMuscleTXH, " & _
                    "[fldMSAMuscleATA] = @fldMSAMuscleATA, " & _
                    "[fldMSAMuscleTCA] = @fldMSAMuscleTCA, " & _
                    "[fldMSAMuscleTSA] = @fldMSAMuscleTSA, " & _
                    "[fldMSAMuscleTLA] = @fldMSAMuscleTLA, " & _
                    "[fldMSAMuscleTXA] = @fldMSAMuscleTXA, " & _
                    "[fldMSAMuscleEPBI] = @fldMSAMuscleEPBI, " & _
                    "[fldMSAMuscleUOSS] = @fldMSAMuscleUOSS, " & _
                    "[fldMSAMuscleUMB] = @fldMSAMuscleUMB, " & _
                    "[fldMSAMuscleSEX] = @fldMSAMuscleSEX, " & _
                    "[fldMSAMuscleMFV] = @fldMSAMuscleMFV, " & _
                    "[fldMSAMuscleHGPC] = @fldMSAMuscleHGPC, " & _
                    "[fldMSAMuscleBaseGRL] = @fldMSAMuscleBaseGRL, " & _
                    "[fldMSAMuscleBaseRST] = @fldMSAMuscleBaseRST, " & _
                    "[fldMSAMuscleBaseSFR] = @fldMSAMuscleBaseSFR, " & _
                    "[fldMSAMuscleBaseTSL] = @fldMSAMuscleBaseTSL, " & _
                    "[fldMSAMuscleBaseSCT] = @fldMSAMuscleBaseSCT, " & _
                    "[fldMSAMuscleBaseCRN] = @fldMSAMuscleBaseCRN, " & _
                    "[fldMSAMuscleIndex] = @fldMSAMuscleIndex, " & _
                    "[fldMSAMuscleBaseSSB] = @fldMSAMuscleBaseSSB, " & _
                    "[fldMSAMuscleBaseYAK] = @fldMSAMuscleBaseYAK " & _
                    "WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

        Try

            ' As in the first overload, the command joins the caller's transaction and leaves the
            ' connection open.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)

                ' SqlParameter objects should always be used in order to avoid SQL Injection attacks, except in cases where a non-zero length String is guaranteed.  
                cmdToExecute.CommandTimeout = 30
                ' Each value is read from the row by column name and passed as Object, so a column
                ' holding DBNull in the row is sent straight through as a database NULL. That is
                ' why this overload needs none of the HasValue checks used in the first one.
                cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleCode)
                cmdToExecute.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = drRow(FieldNamefldMSAMuscleHAMNo)
                cmdToExecute.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleATH)
                cmdToExecute.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTCH)
                cmdToExecute.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTSH)
                cmdToExecute.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTLH)
                cmdToExecute.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTXH)
                cmdToExecute.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleATA)
                cmdToExecute.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTCA)
                cmdToExecute.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTSA)
                cmdToExecute.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTLA)
                cmdToExecute.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTXA)
                cmdToExecute.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleEPBI)
                cmdToExecute.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleUOSS)
                cmdToExecute.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleUMB)
                cmdToExecute.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleSEX)
                cmdToExecute.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleMFV)
                cmdToExecute.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleHGPC)
                ' If a column such as fldMSAMuscleATH holds DBNull in the row, it is also sent as
                ' NULL, and the outcome then depends on whether the database column allows NULL.
                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseGRL)
                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseRST)
                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseSFR)
                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseTSL)
                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseSCT)
                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseCRN)
                cmdToExecute.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = drRow(FieldNamefldMSAMuscleIndex)
                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseSSB)
                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseYAK)

                ' The WHERE clause uses the row's current fldMSAMuscleCode value. A row whose code
                ' was changed in memory is therefore matched by its new code, not the code it was
                ' loaded with.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort passes through unwrapped, as in the first overload.
            Throw
        Catch ex As Exception
            ' The message text is identical across the three overloads, so the wrapped exception's
            ' text does not show which overload failed; the inner exception carries the detail.
            Throw New ApplicationException("clsDbMSAMuscle.Update: Error updating record in table ""MSAMuscle"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>Updates a record in the "MSAMuscle" table with values from the given parameters.</summary>
    '''<param name="scConnection">An open database connection for this database transaction.</param>
    '''<param name="stTransaction">An optional transaction or nothing.</param>
    '''<param name="aspParams">An array of parameters to use to update records.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal strfldMSAMuscleCode As String, _
                                  ByVal ParamArray aspParams() As SqlParameter)

        ' This overload writes only the columns named by the supplied parameters and builds its
        ' SET list at run time. Each parameter name, minus its '@', must exactly match a column of
        ' MSAMuscle, or the server rejects the statement.
        Dim strSQL As String


        ' Collects one "[column] = @column" assignment for each supplied parameter, in the order
        ' the parameters were passed.
        Dim aList As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                ' A name without '@' would produce an assignment whose right side is not a
                ' parameter reference, so it is refused before any SQL is built. The general
                ' handler below catches this exception and wraps it again, so its text appears
                ' after the "Error updating record" prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' TrimStart removes every leading '@', so "@fldMSAMuscleATH" becomes
                ' "[fldMSAMuscleATH] = @fldMSAMuscleATH". The right side keeps the original name
                ' so that it binds to the same parameter it came from.
                aList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' With two parameters named @fldMSAMuscleATH and @fldMSAMuscleTCH, this yields "UPDATE
            ' [MSAMuscle] SET [fldMSAMuscleATH] = @fldMSAMuscleATH, [fldMSAMuscleTCH] =
            ' @fldMSAMuscleTCH WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode". With no parameters
            ' the SET list is empty, the server rejects the statement, and the caller receives the
            ' wrapped ApplicationException.
            strSQL = "UPDATE [MSAMuscle] SET " & _
                        String.Join(", ", aList.ToArray) & _
                        " WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)

                ' SqlParameter objects should always be used in order to avoid SQL Injection attacks, except in cases where a non-zero length String is guaranteed.
                cmdToExecute.CommandTimeout = 30
                ' The key is added separately from the caller's parameters, and it is the value
                ' the WHERE clause binds to.
                cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                ' AddRange attaches the caller's own SqlParameter objects, so their types, sizes
                ' and values, including any DBNull.Value, are used exactly as the caller set them.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Only the listed columns change; all other columns of the matched record keep
                ' their stored values.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown as it is, as in the other overloads.
            Throw
        Catch ex As Exception
            ' The server's errors for unknown column names or mismatched types are wrapped here in
            ' the same form as the other overloads. So is the missing-'@' exception from the loop
            ' above.
            Throw New ApplicationException("clsDbMSAMuscle.Update: Error updating record in table ""MSAMuscle"": " & ex.Message, ex)
        End Try

    End Sub

#End Region


#Region "GetDataRow Methods"
    ''*****************************
    '' * GET SINGLE ROW
    ''*****************************

    '''<summary>Populates a strongly typed data row with values from a single database record not protected by concurrency.</summary>
    Friend Shared Function GetDataRow() As clsDrMSAMuscle

        ' The query has no WHERE or ORDER BY, so it reads the whole table, and the row returned is
        ' whichever record the server sends first.
        Const strSQL As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"

        ' This stays Nothing unless the query returns at least one record, and that Nothing is
        ' what callers receive for an empty table.
        Dim drPopulate As clsDrMSAMuscle = Nothing

        Try

            ' Unlike the Update overloads, this method owns its connection. It opens one from the
            ' shared connection string, and the Using block disposes it on every path, so the read
            ' runs outside any transaction a caller may hold on another connection.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before Fill, so the adapter uses it as it is rather
                ' than opening and closing it itself.
                cnConnection.Open()

                Using cmdToExecute As New SqlCommand(strSQL, cnConnection)

                    ' 30 seconds, the same limit the Update overloads use.
                    cmdToExecute.CommandTimeout = 30

                    ' The adapter only runs the SELECT here; it is not used to write changes back.
                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)

                        ' Filling the typed clsDtMSAMuscle table, not a plain DataTable, is what
                        ' makes its rows clsDrMSAMuscle instances so that the cast below succeeds.
                        Using dtData As New clsDtMSAMuscle
                            ' Fill loads every returned record into dtData, so the whole table is
                            ' transferred even though only one row is kept.
                            adpAdapter.Fill(dtData)
                            ' An empty result leaves drPopulate as Nothing instead of failing on
                            ' Rows(0).
                            If dtData.Rows.Count > 0 Then
                                ' Only the first row is kept; any further records are dropped.
                                drPopulate = CType(dtData.Rows(0), clsDrMSAMuscle)
                            End If
                        End Using

                    End Using

                End Using

                ' The connection is closed here, and the Using block then disposes it, so it is
                ' released before the method returns.
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Connection, timeout and cast failures all surface as this ApplicationException, with
            ' the original error as InnerException.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try

        ' Both the empty case and the found case return through this single point after the Try
        ' block.
        Return drPopulate

    End Function

    '''<summary>Populates a strongly typed data row with values from a single database record not protected by concurrency.</summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAMuscle

        ' Holds the first matching row, or Nothing when the filter matches no record.
        Dim drPopulate As clsDrMSAMuscle = Nothing

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter

            Dim aList As New List(Of String)

            ' The column list is the same as in the parameterless overload. A WHERE clause is
            ' appended below only when filter parameters are supplied.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"

            ' Each supplied parameter becomes one equality test, all joined by AND. This overload
            ' offers no way to express other comparisons or OR.
            For Each spParam In aspParams
                ' This is the same '@' check as in the dynamic Update. The general handler wraps
                ' this exception again with the GetDataRow prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Trim removes '@' from both ends of the name, where the dynamic Update uses
                ' TrimStart. For ordinary names such as "@fldMSAMuscleCode", both give
                ' "[fldMSAMuscleCode] = @fldMSAMuscleCode".
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters, no WHERE clause is added, and the call reads the whole table
            ' just like the parameterless overload.
            If aList.Count > 0 Then
                ' Two parameters, @fldMSAMuscleCode and @fldMSAMuscleIndex, give " WHERE
                ' [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleIndex] =
                ' @fldMSAMuscleIndex". A parameter holding DBNull.Value matches no record, because
                ' under SQL Server's default ANSI_NULLS setting, a comparison with NULL using = is
                ' never true.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' The method opens its own connection, as in the parameterless overload.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdToExecute As New SqlCommand(strSQL, cnConnection)

                    cmdToExecute.CommandTimeout = 30

                    ' The same SqlParameter objects that supplied the column names are attached
                    ' here, so each WHERE test binds to the value the caller set.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)

                        Using dtData As New clsDtMSAMuscle

                            ' All matching records are loaded. With no ORDER BY, the server
                            ' decides which one comes first.
                            adpAdapter.Fill(dtData)

                            ' When nothing matches, drPopulate stays Nothing.
                            If dtData.Rows.Count > 0 Then
                                drPopulate = CType(dtData.Rows(0), clsDrMSAMuscle)
                            End If

                        End Using

                    End Using

                End Using

                ' The connection is released here and again by the Using block.
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' A filter on an unknown column fails on the server and arrives here, wrapped with the
            ' GetDataRow prefix.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try

        ' Returns the first matching row, or Nothing when no record matched.
        Return drPopulate

    End Function

#End Region

End Class
