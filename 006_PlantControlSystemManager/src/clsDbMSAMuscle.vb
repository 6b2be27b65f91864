' Writes single rows into the MSAMuscle SQL Server table through parameterised INSERT statements.
' The paired constants give each column's name and SqlDbType. Insert takes every column as a typed
' argument and turns the nullable ones into SQL NULL itself. InsertManualKeys reads the same
' columns from a clsDrMSAMuscle row by those column-name constants. Both methods share one
' 27-column statement, open their own connection per call and hold no shared state, so they can be
' called in any order and any number of times. Both wrap failures in an ApplicationException,
' except a ThreadAbortException, which passes through.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Imports PlantControlSystemManager.modGlobals
Partial Friend NotInheritable Class clsDbMSAMuscle

#Region " SqlClient Data Access Helper Methods"

#Region "Field Definitions"

    ''' <summary>
    ''' Each name constant matches exactly the bracketed column name and the @-prefixed parameter
    ''' name in the INSERT text. InsertManualKeys also uses it as the key into drRow, so a changed
    ''' value here must be matched in the SQL and in the row type.
    ''' </summary>
    Public Const FieldNamefldMSAMuscleCode As String = "fldMSAMuscleCode"
    ''' <summary>
    ''' The type constants record each column's SqlDbType, but the Parameters.Add calls below spell
    ''' out SqlDbType directly rather than reading these, so editing a type constant alone does not
    ''' change what is sent.
    ''' </summary>
    Public Const FieldTypefldMSAMuscleCode As SqlDbType = sqldbtype.VarChar

    Public Const FieldNamefldMSAMuscleHAMNo As String = "fldMSAMuscleHAMNo"
    ''' <summary>
    ''' An Int column; Insert takes it as a plain Int32, so a value is always supplied.
    ''' </summary>
    Public Const FieldTypefldMSAMuscleHAMNo As SqlDbType = sqldbtype.Int

    Public Const FieldNamefldMSAMuscleATH As String = "fldMSAMuscleATH"
    ''' <summary>
    ''' Money columns are filled from .NET Decimal arguments; SQL money keeps four decimal places
    ''' and spans roughly plus or minus 922 trillion, and a value outside that range fails at
    ''' execution and reaches the generic catch.
    ''' </summary>
    Public Const FieldTypefldMSAMuscleATH As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleTCH As String = "fldMSAMuscleTCH"
    Public Const FieldTypefldMSAMuscleTCH As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleTSH As String = "fldMSAMuscleTSH"
    Public Const FieldTypefldMSAMuscleTSH As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleTLH As String = "fldMSAMuscleTLH"
    Public Const FieldTypefldMSAMuscleTLH As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleTXH As String = "fldMSAMuscleTXH"
    Public Const FieldTypefldMSAMuscleTXH As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleATA As String = "fldMSAMuscleATA"
    Public Const FieldTypefldMSAMuscleATA As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleTCA As String = "fldMSAMuscleTCA"
    Public Const FieldTypefldMSAMuscleTCA As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleTSA As String = "fldMSAMuscleTSA"
    Public Const FieldTypefldMSAMuscleTSA As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleTLA As String = "fldMSAMuscleTLA"
    Public Const FieldTypefldMSAMuscleTLA As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleTXA As String = "fldMSAMuscleTXA"
    Public Const FieldTypefldMSAMuscleTXA As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleEPBI As String = "fldMSAMuscleEPBI"
    Public Const FieldTypefldMSAMuscleEPBI As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleUOSS As String = "fldMSAMuscleUOSS"
    Public Const FieldTypefldMSAMuscleUOSS As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleUMB As String = "fldMSAMuscleUMB"
    Public Const FieldTypefldMSAMuscleUMB As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleSEX As String = "fldMSAMuscleSEX"
    Public Const FieldTypefldMSAMuscleSEX As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleMFV As String = "fldMSAMuscleMFV"
    Public Const FieldTypefldMSAMuscleMFV As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleHGPC As String = "fldMSAMuscleHGPC"
    Public Const FieldTypefldMSAMuscleHGPC As SqlDbType = sqldbtype.Money

    ''' <summary>
    ''' From BaseGRL through BaseYAK, including Index, these are the columns Insert accepts as
    ''' Nullable and sends as NULL when no value is given.
    ''' </summary>
    Public Const FieldNamefldMSAMuscleBaseGRL As String = "fldMSAMuscleBaseGRL"
    Public Const FieldTypefldMSAMuscleBaseGRL As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleBaseRST As String = "fldMSAMuscleBaseRST"
    Public Const FieldTypefldMSAMuscleBaseRST As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleBaseSFR As String = "fldMSAMuscleBaseSFR"
    Public Const FieldTypefldMSAMuscleBaseSFR As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleBaseTSL As String = "fldMSAMuscleBaseTSL"
    Public Const FieldTypefldMSAMuscleBaseTSL As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleBaseSCT As String = "fldMSAMuscleBaseSCT"
    Public Const FieldTypefldMSAMuscleBaseSCT As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleBaseCRN As String = "fldMSAMuscleBaseCRN"
    Public Const FieldTypefldMSAMuscleBaseCRN As SqlDbType = sqldbtype.Money

    ''' <summary>
    ''' Index is the only Int among the nullable group and sits between BaseCRN and BaseSSB in both
    ''' the column list and the VALUES list.
    ''' </summary>
    Public Const FieldNamefldMSAMuscleIndex As String = "fldMSAMuscleIndex"
    Public Const FieldTypefldMSAMuscleIndex As SqlDbType = sqldbtype.Int

    Public Const FieldNamefldMSAMuscleBaseSSB As String = "fldMSAMuscleBaseSSB"
    Public Const FieldTypefldMSAMuscleBaseSSB As SqlDbType = sqldbtype.Money

    Public Const FieldNamefldMSAMuscleBaseYAK As String = "fldMSAMuscleBaseYAK"
    Public Const FieldTypefldMSAMuscleBaseYAK As SqlDbType = sqldbtype.Money

#End Region

    ''' <summary>
    ''' Inserts a record into the MSAMuscle table
    ''' </summary>
    Friend Shared Sub Insert(ByVal strfldMSAMuscleCode As String, _
								ByVal intfldMSAMuscleHAMNo As Int32, _
								ByVal decfldMSAMuscleATH As Decimal, _
								ByVal decfldMSAMuscleTCH As Decimal, _
								ByVal decfldMSAMuscleTSH As Decimal, _
								ByVal decfldMSAMuscleTLH As Decimal, _
								ByVal decfldMSAMuscleTXH As Decimal, _
								ByVal decfldMSAMuscleATA As Decimal,
                                                                                                 ByVal decfldMSAMuscleTCA As Decimal,
                                                                                                 ByVal decfldMSAMuscleTSA As Decimal,
                                                                                                 ByVal decfldMSAMuscleTLA As Decimal,
                                                                                                 ByVal decfldMSAMuscleTXA As Decimal,
                                                                                                 ByVal decfldMSAMuscleEPBI As Decimal,
                                                                                                 ByVal decfldMSAMuscleUOSS As Decimal,
                                               ByVal decfldMSAMuscleUMB As Decimal,
                                               ByVal decfldMSAMuscleSEX As Decimal,
                                               ByVal decfldMSAMuscleMFV As Decimal,
                                               ByVal decfldMSAMuscleHGPC As Decimal,
                                               ByVal decfldMSAMuscleBaseGRL As System.Nullable(Of Decimal),
                                               ByVal decfldMSAMuscleBaseRST As System.Nullable(Of Decimal),
                                               ByVal decfldMSAMuscleBaseSFR As System.Nullable(Of Decimal),
                                               ByVal decfldMSAMuscleBaseTSL As System.Nullable(Of Decimal),
                                               ByVal decfldMSAMuscleBaseSCT As System.Nullable(Of Decimal),
                                               ByVal decfldMSAMuscleBaseCRN As System.Nullable(Of Decimal),
                                                ByVal intfldMSAMuscleIndex As System.Nullable(Of Int32),
                                                ByVal decfldMSAMuscleBaseSSB As System.Nullable(Of Decimal),
                                                  ByVal decfldMSAMuscleBaseYAK As System.Nullable(Of Decimal))

        ' Opening the connection, building parameters and executing all sit inside this Try, so
        ' any failure among them is reported through the same catch blocks.
        Try

            ' The column list and VALUES list are positional, so the nth column receives the nth
            ' parameter; adding a column means extending both lists, the Add calls in both methods
            ' and the constants. Parameters are matched to placeholders by name, so the order of
            ' the Add calls does not matter.
            Const strInsertSql As String = "INSERT INTO [MSAMuscle] ([fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]) VALUES (@fldMSAMuscleCode, @fldMSAMuscleHAMNo, @fldMSAMuscleATH, @fldMSAMuscleTCH, @fldMSAMuscleTSH, @fldMSAMuscleTLH, @fldMSAMuscleTXH, @fldMSAMuscleATA, @fldMSAMuscleTCA, @fldMSAMuscleTSA, @fldMSAMuscleTLA, @fldMSAMuscleTXA, @fldMSAMuscleEPBI, @fldMSAMuscleUOSS, @fldMSAMuscleUMB, @fldMSAMuscleSEX, @fldMSAMuscleMFV, @fldMSAMuscleHGPC, @fldMSAMuscleBaseGRL, @fldMSAMuscleBaseRST, @fldMSAMuscleBaseSFR, @fldMSAMuscleBaseTSL, @fldMSAMuscleBaseSCT, @fldMSAMuscleBaseCRN, @fldMSAMuscleIndex, @fldMSAMuscleBaseSSB, @fldMSAMuscleBaseYAK)"

            ' The Using block disposes the connection even when an exception is thrown, so each
            ' call leaves no open connection behind.
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                ' The connection must be open before ExecuteNonQuery; a bad connection string, an
                ' unreachable server or a failed login raises here and is wrapped below.
                cn.Open()

                Using cmd As New SqlCommand(strInsertSql, cn)

                                        ' Thirty seconds matches the SqlCommand default; a
                                        ' statement running longer raises a SqlException, which
                                        ' the generic catch wraps.
                                        cmd.CommandTimeout = 30
                                        ' No size is set, so SqlClient derives it from the
                                        ' string's length. Unlike the nullable columns, Nothing is
                                        ' not turned into DBNull here; SqlClient treats a null
                                        ' Value as a parameter that was never supplied, and
                                        ' execution fails.
                                        cmd.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                                        ' HAMNo and the Money values down to HGPC are always sent
                                        ' as actual values, never NULL, because their arguments
                                        ' are non-nullable.
                                        cmd.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = intfldMSAMuscleHAMNo
                                        cmd.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = decfldMSAMuscleATH
                                        cmd.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = decfldMSAMuscleTCH
                                        cmd.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = decfldMSAMuscleTSH
                                        cmd.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = decfldMSAMuscleTLH
                                        cmd.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = decfldMSAMuscleTXH
                                        cmd.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = decfldMSAMuscleATA
                                        cmd.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = decfldMSAMuscleTCA
                                        cmd.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = decfldMSAMuscleTSA
                                        cmd.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = decfldMSAMuscleTLA
                                        cmd.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = decfldMSAMuscleTXA
                                        cmd.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = decfldMSAMuscleEPBI
                                        cmd.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = decfldMSAMuscleUOSS
                                        cmd.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = decfldMSAMuscleUMB
                                        cmd.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = decfldMSAMuscleSEX
                                        cmd.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = decfldMSAMuscleMFV
                                        cmd.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = decfldMSAMuscleHGPC

                                        ' A Nullable with no value must be sent as DBNull.Value to
                                        ' store SQL NULL; otherwise SqlClient would treat it as a
                                        ' missing parameter. For example, passing Nothing for
                                        ' BaseGRL stores NULL, and passing 12.5 stores 12.5000.
                                        If Not decfldMSAMuscleBaseGRL.HasValue Then  'Nullable field
                                            cmd.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = DBNull.Value
                                        Else
                                            ' With HasValue true, the Nullable is assigned to the
                                            ' Object-typed Value and boxes as its underlying
                                            ' Decimal.
                                            cmd.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = decfldMSAMuscleBaseGRL
                                        End If

                                        ' The same HasValue test repeats for each nullable column,
                                        ' so each can independently be NULL or set.
                                        If Not decfldMSAMuscleBaseRST.HasValue Then  'Nullable field
                                            cmd.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = DBNull.Value
                                        Else
                                            cmd.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = decfldMSAMuscleBaseRST
                                        End If

                                        If Not decfldMSAMuscleBaseSFR.HasValue Then  'Nullable field
                                            cmd.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = DBNull.Value
                                        Else
                                            cmd.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = decfldMSAMuscleBaseSFR
                                        End If

                                        If Not decfldMSAMuscleBaseTSL.HasValue Then  'Nullable field
                                            cmd.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = DBNull.Value
                                        Else
                                            cmd.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = decfldMSAMuscleBaseTSL
                                        End If

                                        If Not decfldMSAMuscleBaseSCT.HasValue Then  'Nullable field
                                            cmd.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = DBNull.Value
                                        Else
                                            cmd.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = decfldMSAMuscleBaseSCT
                                        End If

                                        If Not decfldMSAMuscleBaseCRN.HasValue Then  'Nullable field
                                            cmd.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = DBNull.Value
                                        Else
                                            cmd.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = decfldMSAMuscleBaseCRN
                                        End If

                                        ' Index follows the same pattern but with SqlDbType.Int,
                                        ' matching its Int32 argument.
                                        If Not intfldMSAMuscleIndex.HasValue Then  'Nullable field
                                            cmd.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = DBNull.Value
                                        Else
                                            cmd.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = intfldMSAMuscleIndex
                                        End If

                                        ' BaseSSB and BaseYAK come after Index in the argument
                                        ' list and statement, and callers passing positional
                                        ' arguments must keep that order.
                                        If Not decfldMSAMuscleBaseSSB.HasValue Then  'Nullable field
                                            cmd.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = DBNull.Value
                                        Else
                                            cmd.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = decfldMSAMuscleBaseSSB
                                        End If

                                        If Not decfldMSAMuscleBaseYAK.HasValue Then  'Nullable field
                                            cmd.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = DBNull.Value
                                        Else
                                            cmd.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = decfldMSAMuscleBaseYAK
                                        End If

                                        ' The affected-row count is discarded. Type mismatches,
                                        ' money overflow and any table constraint violation
                                        ' surface here as SqlException and are wrapped by the
                                        ' generic catch.
                                        cmd.ExecuteNonQuery()
                                    End Using

                                    ' This explicit Close runs only on success; on an exception it
                                    ' is skipped, and the enclosing Using still closes the
                                    ' connection when it disposes it.
                                    cn.Close()
                                End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrowing the ThreadAbortException unchanged keeps callers from seeing an ordinary
            ' ApplicationException for an aborted thread. This catch must stay ahead of the
            ' generic one, which would otherwise catch it first.
            Throw

        Catch ex As Exception

            ' Every other failure becomes an ApplicationException naming the class, method and
            ' table. The original exception is kept as InnerException, so SqlException details
            ' such as the error number remain available.
            Throw New ApplicationException("clsDbMSAMuscle.Insert: Error inserting record to table ""MSAMuscle"": " & ex.Message, ex)

        End Try

    End Sub 'Insert

    ''' <summary>
    ''' Inserts a record into the MSAMuscle table
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrMSAMuscle)

        ' Same flow as Insert, but every value comes from drRow, looked up by the column-name
        ' constants, instead of from typed arguments.
        Try

            ' This text is identical to the statement in Insert; the two must be kept in step when
            ' columns change.
            Const strInsertSql As String = "INSERT INTO [MSAMuscle] ([fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]) VALUES (@fldMSAMuscleCode, @fldMSAMuscleHAMNo, @fldMSAMuscleATH, @fldMSAMuscleTCH, @fldMSAMuscleTSH, @fldMSAMuscleTLH, @fldMSAMuscleTXH, @fldMSAMuscleATA, @fldMSAMuscleTCA, @fldMSAMuscleTSA, @fldMSAMuscleTLA, @fldMSAMuscleTXA, @fldMSAMuscleEPBI, @fldMSAMuscleUOSS, @fldMSAMuscleUMB, @fldMSAMuscleSEX, @fldMSAMuscleMFV, @fldMSAMuscleHGPC, @fldMSAMuscleBaseGRL, @fldMSAMuscleBaseRST, @fldMSAMuscleBaseSFR, @fldMSAMuscleBaseTSL, @fldMSAMuscleBaseSCT, @fldMSAMuscleBaseCRN, @fldMSAMuscleIndex, @fldMSAMuscleBaseSSB, @fldMSAMuscleBaseYAK)"

            Using cn As New SqlConnection(Connection.PcsConnectionString)

                cn.Open()

                Using cmd As New SqlCommand(strInsertSql, cn)

                    ' The timeout and the parameter names and types are the same as in Insert, so
                    ' both methods send a given column with the same parameter type.
                    cmd.CommandTimeout = 30
                    ' Whatever drRow returns for each column name is assigned directly as the
                    ' parameter value, with no HasValue or Nothing check, so NULL handling depends
                    ' entirely on what the row object returns.
                    cmd.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleCode)
                    cmd.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = drRow(FieldNamefldMSAMuscleHAMNo)
                    cmd.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleATH)
                    cmd.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTCH)
                    cmd.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTSH)
                    cmd.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTLH)
                    cmd.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTXH)
                    cmd.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleATA)
                    cmd.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTCA)
                    cmd.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTSA)
                    cmd.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTLA)
                    cmd.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleTXA)
                    cmd.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleEPBI)
                    cmd.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleUOSS)
                    cmd.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleUMB)
                    cmd.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleSEX)
                    cmd.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleMFV)
                    cmd.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleHGPC)
                    ' Unlike Insert, these nullable columns have no DBNull branch; the row's own
                    ' value for each name is passed through as is.
                    cmd.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseGRL)
                    cmd.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseRST)
                    cmd.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseSFR)
                    cmd.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseTSL)
                    cmd.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseSCT)
                    cmd.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseCRN)
                    ' Index is again sent as Int. Under Option Strict Off, an Object value that is
                    ' not an integer is only rejected when SqlClient converts it during execution.
                    cmd.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = drRow(FieldNamefldMSAMuscleIndex)
                    cmd.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseSSB)
                    cmd.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = drRow(FieldNamefldMSAMuscleBaseYAK)

                    ' As in Insert, the row count is ignored and database errors go to the generic
                    ' catch.
                    cmd.ExecuteNonQuery()

                End Using

                ' Closes on the success path only; the Using block covers the exception path.
                cn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' The abort passes through unwrapped, exactly as in Insert.
            Throw

        Catch ex As Exception

            ' The message text is the same as in Insert, including the method name, so the stack
            ' trace of the wrapped exception, not the message, tells the two methods apart.
            Throw New ApplicationException("clsDbMSAMuscle.Insert: Error inserting record to table ""MSAMuscle"": " & ex.Message, ex)

        End Try

    End Sub 'InsertManualKeys

#End Region

End Class
