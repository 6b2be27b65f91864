' Writes one row to the SQL Server table MSAMuscle with a parameterized INSERT. There are three
' entry points: typed arguments on a connection the caller opened, the same typed arguments inside
' a transaction the caller owns, and values read from a clsDrMSAMuscle row through field-name
' constants. Each one builds the same 27-column statement, binds one parameter per column, runs it
' once with ExecuteNonQuery and disposes only the command. None of them opens, closes, commits or
' rolls back anything, so the connection must already be open. When a transaction is pending on
' that connection, only the overload that takes stTransaction can run against it. Every failure
' except a thread abort reaches the caller as an ApplicationException that wraps the original
' error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMuscle

#Region "Field Name Constants"

#End Region

  ''' <summary>
  ''' Inserts a record into the MSAMuscle table.
  ''' </summary>
  ''' <param name="scConnection"></param>
  ''' <param name="strfldMSAMuscleCode"></param>
  ''' <param name="intfldMSAMuscleHAMNo"></param>
  ''' <param name="decfldMSAMuscleATH"></param>
  ''' <param name="decfldMSAMuscleTCH"></param>
  ''' <param name="decfldMSAMuscleTSH"></param>
  ''' <param name="decfldMSAMuscleTLH"></param>
  ''' <param name="decfldMSAMuscleTXH"></param>
  ''' <param name="decfldMSAMuscleATA"></param>
  ''' <param name="decfldMSAMuscleTCA"></param>
  ''' <param name="decfldMSAMuscleTSA"></param>
  ''' <param name="decfldMSAMuscleTLA"></param>
  ''' <param name="decfldMSAMuscleTXA"></param>
  ''' <param name="decfldMSAMuscleEPBI"></param>
  ''' <param name="decfldMSAMuscleUOSS"></param>
  ''' <param name="decfldMSAMuscleUMB"></param>
  ''' <param name="decfldMSAMuscleSEX"></param>
  ''' <param name="decfldMSAMuscleMFV"></param>
  ''' <param name="decfldMSAMuscleHGPC"></param>
  ''' <param name="decfldMSAMuscleBaseGRL"></param>
  ''' <param name="decfldMSAMuscleBaseRST"></param>
  ''' <param name="decfldMSAMuscleBaseSFR"></param>
  ''' <param name="decfldMSAMuscleBaseTSL"></param>
  ''' <param name="decfldMSAMuscleBaseSCT"></param>
  ''' <param name="decfldMSAMuscleBaseCRN"></param>
  ''' <param name="intfldMSAMuscleIndex"></param>
  ''' <param name="decfldMSAMuscleBaseSSB"></param>
  ''' <param name="decfldMSAMuscleBaseYAK"></param>
  ''' <remarks></remarks>
  Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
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
                          ByVal decfldMSAMuscleBaseGRL As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseRST As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseSFR As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseTSL As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseSCT As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseCRN As System.Nullable(Of Decimal), _
                          ByVal intfldMSAMuscleIndex As System.Nullable(Of Integer), _
                          ByVal decfldMSAMuscleBaseSSB As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseYAK As System.Nullable(Of Decimal))
    ' The Try covers both building the command and executing it. Errors from parameter binding, a
    ' closed connection, a timeout or a constraint violation therefore all reach the same two
    ' catch blocks at the end of the method.
    Try
      ' The column list and the VALUES list pair up by position: the nth column receives the nth
      ' placeholder, 27 of each. Adding, removing or reordering a column means editing both lists
      ' in step, and each placeholder also needs a parameter of the same name below. No caller
      ' value is concatenated into this text; every value travels as a parameter.
      Dim CmdText As String = "INSERT INTO [MSAMuscle] " & _
                                  "([fldMSAMuscleCode], " & _
                                  "[fldMSAMuscleHAMNo], " & _
                                  "[fldMSAMuscleATH], " & _
                                  "[fldMSAMuscleTCH], " & _
                                  "[fldMSAMuscleTSH], " & _
                                  "[fldMSAMuscleTLH], " & _
                                  "[fldMSAMuscleTXH], " & _
                                  "[fldMSAMuscleATA], " & _
                                  "[fldMSAMuscleTCA], " & _
                                  "[fldMSAMuscleTSA], " & _
                                  "[fldMSAMuscleTLA], " & _
                                  "[fldMSAMuscleTXA], " & _
                                  "[fldMSAMuscleEPBI], " & _
                                  "[fldMSAMuscleUOSS], " & _
                                  "[fldMSAMuscleUMB], " & _
                                  "[fldMSAMuscleSEX], " & _
                                  "[fldMSAMuscleMFV], " & _
                                  "[fldMSAMuscleHGPC], " & _
                                  "[fldMSAMuscleBaseGRL], " & _
                                  "[fldMSAMuscleBaseRST], " & _
                                  "[fldMSAMuscleBaseSFR], " & _
                                  "[fldMSAMuscleBaseTSL], " & _
                                  "[fldMSAMuscleBaseSCT], " & _
                                  "[fldMSAMuscleBaseCRN], " & _
                                  "[fldMSAMuscleIndex], " & _
                                  "[fldMSAMuscleBaseSSB], " & _
                                  "[fldMSAMuscleBaseYAK]) " & _
                                "VALUES (" & _
                                  "@fldMSAMuscleCode, " & _
                                  "@fldMSAMuscleHAMNo, " & _
                                  "@fldMSAMuscleATH, " & _
                                  "@fldMSAMuscleTCH, " & _
                                  "@fldMSAMuscleTSH, " & _
                                  "@fldMSAMuscleTLH, " & _
                                  "@fldMSAMuscleTXH, " & _
                                  "@fldMSAMuscleATA, " & _
                                  "@fldMSAMuscleTCA, " & _
                                  "@fldMSAMuscleTSA, " & _
                                  "@fldMSAMuscleTLA, " & _
                                  "@fldMSAMuscleTXA, " & _
                                  "@fldMSAMuscleEPBI, " & _
                                  "@fldMSAMuscleUOSS, " & _
                                  "@fldMSAMuscleUMB, " & _
                                  "@fldMSAMuscleSEX, " & _
                                  "@fldMSAMuscleMFV, " & _
                                  "@fldMSAMuscleHGPC, " & _
                                  "@fldMSAMuscleBaseGRL, " & _
                                  "@fldMSAMuscleBaseRST, " & _
                                  "@fldMSAMuscleBaseSFR, " & _
                                  "@fldMSAMuscleBaseTSL, " & _
                                  "@fldMSAMuscleBaseSCT, " & _
                                  "@fldMSAMuscleBaseCRN, " & _
                                  "@fldMSAMuscleIndex, " & _
                                  "@fldMSAMuscleBaseSSB, " & _
                                  "@fldMSAMuscleBaseYAK)"
      ' The command borrows the caller's connection, and Using disposes the command alone, so the
      ' connection stays open for further work. ExecuteNonQuery needs that connection open
      ' already; a closed one raises InvalidOperationException, which the general catch wraps. If
      ' the connection has a pending transaction, SqlClient refuses a command that was not given
      ' it, so such callers must use the stTransaction overload.
      Using scCommand As New SqlClient.SqlCommand(CmdText, scConnection)
        ' Thirty seconds is the same figure as SqlCommand's default. An insert that blocks longer,
        ' for example while it waits on a lock held elsewhere on MSAMuscle, ends in a timeout
        ' SqlException that is wrapped below.
        scCommand.CommandTimeout = 30
        ' No size is set, so SqlClient takes the size from the length of the string passed. A
        ' Nothing code is assigned as Nothing, not DBNull, and SqlClient treats a parameter whose
        ' Value is Nothing as not supplied, so the insert fails and the error is wrapped.
        scCommand.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
        ' Parameters bind by name, not by position, so these Add calls need not follow the order
        ' of the column list. Only the names must match the placeholders in CmdText character for
        ' character.
        scCommand.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = intfldMSAMuscleHAMNo
        ' The sixteen required decimals from here through HGPC are bound as Money, which keeps
        ' four decimal places and holds a fixed range of roughly plus or minus 922 trillion. A
        ' decimal outside that range makes the call fail and surfaces as the wrapped
        ' ApplicationException.
        scCommand.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = decfldMSAMuscleATH
        scCommand.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = decfldMSAMuscleTCH
        scCommand.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = decfldMSAMuscleTSH
        scCommand.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = decfldMSAMuscleTLH
        scCommand.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = decfldMSAMuscleTXH
        scCommand.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = decfldMSAMuscleATA
        scCommand.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = decfldMSAMuscleTCA
        scCommand.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = decfldMSAMuscleTSA
        scCommand.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = decfldMSAMuscleTLA
        scCommand.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = decfldMSAMuscleTXA
        scCommand.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = decfldMSAMuscleEPBI
        scCommand.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = decfldMSAMuscleUOSS
        scCommand.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = decfldMSAMuscleUMB
        scCommand.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = decfldMSAMuscleSEX
        scCommand.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = decfldMSAMuscleMFV
        scCommand.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = decfldMSAMuscleHGPC
        ' The nine optional arguments from here on are Nullable. Assigning an empty Nullable to
        ' Value would box to Nothing, which SqlClient treats as a missing parameter. Each empty
        ' one is therefore sent as DBNull.Value and stored as NULL: BaseGRL = Nothing stores NULL,
        ' while BaseGRL = 12.5 stores 12.5000.
        If decfldMSAMuscleBaseGRL.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = System.DBNull.Value
        Else
          ' A Nullable that holds a value boxes to a plain Decimal when assigned, so the Money
          ' parameter receives the number itself.
          scCommand.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = decfldMSAMuscleBaseGRL
        End If
        If decfldMSAMuscleBaseRST.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = decfldMSAMuscleBaseRST
        End If
        If decfldMSAMuscleBaseSFR.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = decfldMSAMuscleBaseSFR
        End If
        If decfldMSAMuscleBaseTSL.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = decfldMSAMuscleBaseTSL
        End If
        If decfldMSAMuscleBaseSCT.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = decfldMSAMuscleBaseSCT
        End If
        If decfldMSAMuscleBaseCRN.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = decfldMSAMuscleBaseCRN
        End If
        ' Index is the only optional integer in the set. It follows the same empty-to-DBNull rule
        ' but is bound as Int, like HAMNo, so no Money conversion or four-place scaling applies to
        ' it.
        If intfldMSAMuscleIndex.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = intfldMSAMuscleIndex
        End If
        If decfldMSAMuscleBaseSSB.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = decfldMSAMuscleBaseSSB
        End If
        If decfldMSAMuscleBaseYAK.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = decfldMSAMuscleBaseYAK
        End If
        ' Runs the single INSERT. The affected-row count it returns is discarded, so a caller
        ' learns of success only because no exception was raised. A duplicate key or any other
        ' constraint violation raises a SqlException here, and no row is written.
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so the broader catch below does not turn it into an
      ' ApplicationException. The order of the two Catch blocks matters because the first matching
      ' one wins.
      Throw
    Catch ex As System.Exception
      ' Every other error becomes an ApplicationException whose message puts a fixed prefix in
      ' front of the original text and whose InnerException keeps the original. A timeout, for
      ' example, produces the prefix naming the table followed by the SqlException's own timeout
      ' message. Callers that need the SQL error number must look at InnerException.
      Throw New System.ApplicationException("clsDbMSAMuscle.Insert: " & _
                                            "Error inserting record to table " & _
                                            """MSAMuscle""" & _
                                            ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Inserts a record into the MSAMuscle table using the values of a data row.
  ''' </summary>
  ''' <param name="scConnection"></param>
  ''' <param name="drRow">
  ''' clsDbMSAMuscle.clsDrMSAMuscle object from which the values to be inserted are obtained.
  ''' </param>
  ''' <remarks></remarks>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal drRow As clsDbMSAMuscle.clsDrMSAMuscle)
    ' The Try has the same structure as in Insert: everything from building the command to
    ' executing it is covered by the two catches at the end.
    Try
      ' The statement is character for character the one used by both Insert overloads, so all
      ' three copies must change together. Here the placeholders are matched by parameters whose
      ' names come from field-name constants instead of string literals.
      Dim CmdText As String = "INSERT INTO [MSAMuscle] " & _
                                  "([fldMSAMuscleCode], " & _
                                  "[fldMSAMuscleHAMNo], " & _
                                  "[fldMSAMuscleATH], " & _
                                  "[fldMSAMuscleTCH], " & _
                                  "[fldMSAMuscleTSH], " & _
                                  "[fldMSAMuscleTLH], " & _
                                  "[fldMSAMuscleTXH], " & _
                                  "[fldMSAMuscleATA], " & _
                                  "[fldMSAMuscleTCA], " & _
                                  "[fldMSAMuscleTSA], " & _
                                  "[fldMSAMuscleTLA], " & _
                                  "[fldMSAMuscleTXA], " & _
                                  "[fldMSAMuscleEPBI], " & _
                                  "[fldMSAMuscleUOSS], " & _
                                  "[fldMSAMuscleUMB], " & _
                                  "[fldMSAMuscleSEX], " & _
                                  "[fldMSAMuscleMFV], " & _
                                  "[fldMSAMuscleHGPC], " & _
                                  "[fldMSAMuscleBaseGRL], " & _
                                  "[fldMSAMuscleBaseRST], " & _
                                  "[fldMSAMuscleBaseSFR], " & _
                                  "[fldMSAMuscleBaseTSL], " & _
                                  "[fldMSAMuscleBaseSCT], " & _
                                  "[fldMSAMuscleBaseCRN], " & _
                                  "[fldMSAMuscleIndex], " & _
                                  "[fldMSAMuscleBaseSSB], " & _
                                  "[fldMSAMuscleBaseYAK]) " & _
                                "VALUES (" & _
                                  "@fldMSAMuscleCode, " & _
                                  "@fldMSAMuscleHAMNo, " & _
                                  "@fldMSAMuscleATH, " & _
                                  "@fldMSAMuscleTCH, " & _
                                  "@fldMSAMuscleTSH, " & _
                                  "@fldMSAMuscleTLH, " & _
                                  "@fldMSAMuscleTXH, " & _
                                  "@fldMSAMuscleATA, " & _
                                  "@fldMSAMuscleTCA, " & _
                                  "@fldMSAMuscleTSA, " & _
                                  "@fldMSAMuscleTLA, " & _
                                  "@fldMSAMuscleTXA, " & _
                                  "@fldMSAMuscleEPBI, " & _
                                  "@fldMSAMuscleUOSS, " & _
                                  "@fldMSAMuscleUMB, " & _
                                  "@fldMSAMuscleSEX, " & _
                                  "@fldMSAMuscleMFV, " & _
                                  "@fldMSAMuscleHGPC, " & _
                                  "@fldMSAMuscleBaseGRL, " & _
                                  "@fldMSAMuscleBaseRST, " & _
                                  "@fldMSAMuscleBaseSFR, " & _
                                  "@fldMSAMuscleBaseTSL, " & _
                                  "@fldMSAMuscleBaseSCT, " & _
                                  "@fldMSAMuscleBaseCRN, " & _
                                  "@fldMSAMuscleIndex, " & _
                                  "@fldMSAMuscleBaseSSB, " & _
                                  "@fldMSAMuscleBaseYAK)"
      ' This method takes no transaction argument, so the same rules as the plain Insert apply:
      ' the connection must be open and must have no pending transaction. The Using again disposes
      ' only the command.
      Using scCommand As New SqlClient.SqlCommand(CmdText, scConnection)
        ' Same thirty-second limit as the other two methods, so a blocked insert fails the same
        ' way.
        scCommand.CommandTimeout = 30
        ' Each parameter name is "@" joined to a field-name constant, and the same constant
        ' indexes drRow, so one constant links a field of the row to its placeholder. If "@" plus
        ' a constant's text differs from the placeholder in CmdText, SQL Server reports an
        ' undeclared variable and the insert fails.
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleCode, SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleCode)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleHAMNo, SqlDbType.Int).Value = drRow(FieldNamefldMSAMuscleHAMNo)
        ' Whatever drRow returns for a field is passed straight through as the parameter value.
        ' There is no HasValue test and no DBNull substitution here as in Insert, so how missing
        ' values reach the database depends entirely on what the row's indexer returns.
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleATH, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleATH)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleTCH, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTCH)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleTSH, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTSH)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleTLH, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTLH)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleTXH, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTXH)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleATA, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleATA)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleTCA, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTCA)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleTSA, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTSA)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleTLA, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTLA)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleTXA, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTXA)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleEPBI, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleEPBI)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleUOSS, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleUOSS)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleUMB, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleUMB)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleSEX, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleSEX)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleMFV, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleMFV)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleHGPC, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleHGPC)
        ' The nine fields that the typed overloads treat as optional get no branch of their own
        ' here; they are bound exactly like the required fields above.
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleBaseGRL, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseGRL)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleBaseRST, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseRST)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleBaseSFR, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseSFR)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleBaseTSL, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseTSL)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleBaseSCT, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseSCT)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleBaseCRN, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseCRN)
        ' Index is bound as Int here as well, so the value the row gives for it must convert to an
        ' integer or execution fails and is wrapped.
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleIndex, SqlDbType.Int).Value = drRow(FieldNamefldMSAMuscleIndex)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleBaseSSB, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseSSB)
        scCommand.Parameters.Add("@" & FieldNamefldMSAMuscleBaseYAK, SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseYAK)
        ' Each call makes one round trip and inserts one row. If a caller loops over many rows and
        ' one fails partway through, the rows already inserted stay in the table, because this
        ' method cannot join a transaction.
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' As in Insert, the abort is rethrown before the general catch can wrap it.
      Throw
    Catch ex As System.Exception
      ' The prefix names Insert here too, so the message text alone does not tell this method
      ' apart from the two Insert overloads. The stack trace and InnerException still identify
      ' where the error came from.
      Throw New System.ApplicationException("clsDbMSAMuscle.Insert: " & _
                                            "Error inserting record to table " & _
                                            """MSAMuscle""" & _
                                            ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Inserts a record into the MSAMuscle table with a specified transaction.
  ''' </summary>
  ''' <param name="scConnection"></param>
  ''' <param name="stTransaction">The SqlTransaction in which the insert is being performed.</param>
  ''' <param name="strfldMSAMuscleCode"></param>
  ''' <param name="intfldMSAMuscleHAMNo"></param>
  ''' <param name="decfldMSAMuscleATH"></param>
  ''' <param name="decfldMSAMuscleTCH"></param>
  ''' <param name="decfldMSAMuscleTSH"></param>
  ''' <param name="decfldMSAMuscleTLH"></param>
  ''' <param name="decfldMSAMuscleTXH"></param>
  ''' <param name="decfldMSAMuscleATA"></param>
  ''' <param name="decfldMSAMuscleTCA"></param>
  ''' <param name="decfldMSAMuscleTSA"></param>
  ''' <param name="decfldMSAMuscleTLA"></param>
  ''' <param name="decfldMSAMuscleTXA"></param>
  ''' <param name="decfldMSAMuscleEPBI"></param>
  ''' <param name="decfldMSAMuscleUOSS"></param>
  ''' <param name="decfldMSAMuscleUMB"></param>
  ''' <param name="decfldMSAMuscleSEX"></param>
  ''' <param name="decfldMSAMuscleMFV"></param>
  ''' <param name="decfldMSAMuscleHGPC"></param>
  ''' <param name="decfldMSAMuscleBaseGRL"></param>
  ''' <param name="decfldMSAMuscleBaseRST"></param>
  ''' <param name="decfldMSAMuscleBaseSFR"></param>
  ''' <param name="decfldMSAMuscleBaseTSL"></param>
  ''' <param name="decfldMSAMuscleBaseSCT"></param>
  ''' <param name="decfldMSAMuscleBaseCRN"></param>
  ''' <param name="intfldMSAMuscleIndex"></param>
  ''' <param name="decfldMSAMuscleBaseSSB"></param>
  ''' <param name="decfldMSAMuscleBaseYAK"></param>
  ''' <remarks>
  ''' The record is inserted in the specified transaction.  
  ''' The calling code is responsible for committing/rolling back the transaction, and closing the connection.
  ''' </remarks>
  Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, _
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
                          ByVal decfldMSAMuscleBaseGRL As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseRST As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseSFR As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseTSL As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseSCT As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseCRN As System.Nullable(Of Decimal), _
                          ByVal intfldMSAMuscleIndex As System.Nullable(Of Integer), _
                          ByVal decfldMSAMuscleBaseSSB As System.Nullable(Of Decimal), _
                          ByVal decfldMSAMuscleBaseYAK As System.Nullable(Of Decimal))
    ' The transaction overload keeps the same Try and the same error wrapping. When it fails,
    ' stTransaction is left pending, because nothing here rolls it back.
    Try
      ' This is the third copy of the same INSERT text, with the same 27 columns paired with the
      ' same 27 placeholders.
      Dim CmdText As String = "INSERT INTO [MSAMuscle] " & _
                                  "([fldMSAMuscleCode], " & _
                                  "[fldMSAMuscleHAMNo], " & _
                                  "[fldMSAMuscleATH], " & _
                                  "[fldMSAMuscleTCH], " & _
                                  "[fldMSAMuscleTSH], " & _
                                  "[fldMSAMuscleTLH], " & _
                                  "[fldMSAMuscleTXH], " & _
                                  "[fldMSAMuscleATA], " & _
                                  "[fldMSAMuscleTCA], " & _
                                  "[fldMSAMuscleTSA], " & _
                                  "[fldMSAMuscleTLA], " & _
                                  "[fldMSAMuscleTXA], " & _
                                  "[fldMSAMuscleEPBI], " & _
                                  "[fldMSAMuscleUOSS], " & _
                                  "[fldMSAMuscleUMB], " & _
                                  "[fldMSAMuscleSEX], " & _
                                  "[fldMSAMuscleMFV], " & _
                                  "[fldMSAMuscleHGPC], " & _
                                  "[fldMSAMuscleBaseGRL], " & _
                                  "[fldMSAMuscleBaseRST], " & _
                                  "[fldMSAMuscleBaseSFR], " & _
                                  "[fldMSAMuscleBaseTSL], " & _
                                  "[fldMSAMuscleBaseSCT], " & _
                                  "[fldMSAMuscleBaseCRN], " & _
                                  "[fldMSAMuscleIndex], " & _
                                  "[fldMSAMuscleBaseSSB], " & _
                                  "[fldMSAMuscleBaseYAK]) " & _
                                "VALUES (" & _
                                  "@fldMSAMuscleCode, " & _
                                  "@fldMSAMuscleHAMNo, " & _
                                  "@fldMSAMuscleATH, " & _
                                  "@fldMSAMuscleTCH, " & _
                                  "@fldMSAMuscleTSH, " & _
                                  "@fldMSAMuscleTLH, " & _
                                  "@fldMSAMuscleTXH, " & _
                                  "@fldMSAMuscleATA, " & _
                                  "@fldMSAMuscleTCA, " & _
                                  "@fldMSAMuscleTSA, " & _
                                  "@fldMSAMuscleTLA, " & _
                                  "@fldMSAMuscleTXA, " & _
                                  "@fldMSAMuscleEPBI, " & _
                                  "@fldMSAMuscleUOSS, " & _
                                  "@fldMSAMuscleUMB, " & _
                                  "@fldMSAMuscleSEX, " & _
                                  "@fldMSAMuscleMFV, " & _
                                  "@fldMSAMuscleHGPC, " & _
                                  "@fldMSAMuscleBaseGRL, " & _
                                  "@fldMSAMuscleBaseRST, " & _
                                  "@fldMSAMuscleBaseSFR, " & _
                                  "@fldMSAMuscleBaseTSL, " & _
                                  "@fldMSAMuscleBaseSCT, " & _
                                  "@fldMSAMuscleBaseCRN, " & _
                                  "@fldMSAMuscleIndex, " & _
                                  "@fldMSAMuscleBaseSSB, " & _
                                  "@fldMSAMuscleBaseYAK)"
      ' Passing stTransaction enlists the command in it. The row stays uncommitted until the
      ' caller commits and is discarded on rollback. The transaction must belong to scConnection;
      ' SqlClient rejects one from a different connection at execution, and that error is wrapped
      ' like any other.
      Using scCommand As New SqlClient.SqlCommand(CmdText, scConnection, stTransaction)
        ' The thirty seconds applies to this statement alone, not to the transaction as a whole.
        scCommand.CommandTimeout = 30
        ' The bindings are the same as in the first Insert, including the Nothing-code case. These
        ' values become visible to other sessions only when the caller commits.
        scCommand.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
        scCommand.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = intfldMSAMuscleHAMNo
        scCommand.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = decfldMSAMuscleATH
        scCommand.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = decfldMSAMuscleTCH
        scCommand.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = decfldMSAMuscleTSH
        scCommand.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = decfldMSAMuscleTLH
        scCommand.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = decfldMSAMuscleTXH
        scCommand.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = decfldMSAMuscleATA
        scCommand.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = decfldMSAMuscleTCA
        scCommand.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = decfldMSAMuscleTSA
        scCommand.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = decfldMSAMuscleTLA
        scCommand.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = decfldMSAMuscleTXA
        scCommand.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = decfldMSAMuscleEPBI
        scCommand.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = decfldMSAMuscleUOSS
        scCommand.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = decfldMSAMuscleUMB
        scCommand.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = decfldMSAMuscleSEX
        scCommand.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = decfldMSAMuscleMFV
        scCommand.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = decfldMSAMuscleHGPC
        ' The DBNull substitution is the same as in the first Insert and covers all nine optional
        ' arguments from here through BaseYAK, so an empty Nullable is stored as NULL.
        If decfldMSAMuscleBaseGRL.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = decfldMSAMuscleBaseGRL
        End If
        If decfldMSAMuscleBaseRST.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = decfldMSAMuscleBaseRST
        End If
        If decfldMSAMuscleBaseSFR.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = decfldMSAMuscleBaseSFR
        End If
        If decfldMSAMuscleBaseTSL.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = decfldMSAMuscleBaseTSL
        End If
        If decfldMSAMuscleBaseSCT.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = decfldMSAMuscleBaseSCT
        End If
        If decfldMSAMuscleBaseCRN.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = decfldMSAMuscleBaseCRN
        End If
        ' Index is again the one optional value bound as Int rather than Money.
        If intfldMSAMuscleIndex.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = intfldMSAMuscleIndex
        End If
        If decfldMSAMuscleBaseSSB.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = decfldMSAMuscleBaseSSB
        End If
        If decfldMSAMuscleBaseYAK.HasValue = False Then
          scCommand.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = System.DBNull.Value
        Else
          scCommand.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = decfldMSAMuscleBaseYAK
        End If
        ' Runs inside the caller's transaction. A failure here leaves the transaction open for the
        ' caller to roll back, and rows inserted earlier in the same transaction stay pending
        ' rather than being undone automatically.
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' As in the other two methods, the abort is rethrown unchanged before the general catch can
      ' wrap it.
      Throw
    Catch ex As System.Exception
      ' The message and inner exception take the same form as in the other overloads, so a caller
      ' sees no sign that this failure happened inside a transaction.
      Throw New System.ApplicationException("clsDbMSAMuscle.Insert: " & _
                                            "Error inserting record to table " & _
                                            """MSAMuscle""" & _
                                            ": " & ex.Message, ex)
    End Try
  End Sub

End Class
