' Inserts rows into the NLISTesting table through parameterized SqlClient commands. The table's ID
' is assigned by the server in some overloads and supplied by the caller in others. In the
' auto-key overloads, the server assigns fldNLISTestingID, and a follow-up SELECT @@Identity on
' the same open connection reads it back. In the manual-key overloads, the caller supplies the ID
' and the statement sends it explicitly. Overloads that take their own values open and close a
' connection from Connection.PcsConnectionString. Overloads that take an SqlConnection run on the
' caller's connection and leave its lifetime to the caller. Every method re-raises
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that
' carries the original as InnerException.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbNLISTesting
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Constants for the fields in table/view "NLISTesting".
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Const FieldNamefldNLISTestingID As String = "fldNLISTestingID"
    ''' <summary>
    ''' Each column has a name constant and a SqlDbType constant. The row-based inserts index drRow
    ''' by the name constants. The ID is BigInt, which is why the key travels as a VB Long in the
    ''' parameter lists.
    ''' </summary>
    Public Const FieldTypefldNLISTestingID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldNLISTestingType As String = "fldNLISTestingType"
    ''' <summary>
    ''' The VarChar parameters in the methods are added without a Size. SqlClient then sizes each
    ''' one from the string value it is given, so the column's own length limit is enforced only by
    ''' the server.
    ''' </summary>
    Public Const FieldTypefldNLISTestingType As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldNLISTestingProgram As String = "fldNLISTestingProgram"
    Public Const FieldTypefldNLISTestingProgram As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldNLISTestingstatusCode As String = "fldNLISTestingstatusCode"
    Public Const FieldTypefldNLISTestingstatusCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldNLISTestingStateCode As String = "fldNLISTestingStateCode"
    Public Const FieldTypefldNLISTestingStateCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldNLISTestingProcessorType As String = "fldNLISTestingProcessorType"
    Public Const FieldTypefldNLISTestingProcessorType As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldNLISTestingRegim As String = "fldNLISTestingRegim"
    Public Const FieldTypefldNLISTestingRegim As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldNLISTestingBasis As String = "fldNLISTestingBasis"
    Public Const FieldTypefldNLISTestingBasis As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldNLISTestingReportable As String = "fldNLISTestingReportable"
    ''' <summary>
    ''' The Bit columns map to VB Boolean arguments, so True is stored as 1 and False as 0.
    ''' </summary>
    Public Const FieldTypefldNLISTestingReportable As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldNLISTestingCritical As String = "fldNLISTestingCritical"
    Public Const FieldTypefldNLISTestingCritical As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldNLISTestingResidue As String = "fldNLISTestingResidue"
    Public Const FieldTypefldNLISTestingResidue As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldNLISTestingAction As String = "fldNLISTestingAction"
    Public Const FieldTypefldNLISTestingAction As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldNLISTestingInstructions As String = "fldNLISTestingInstructions"
    Public Const FieldTypefldNLISTestingInstructions As SqlDbType = SqlDbType.VarChar


    ''' <summary>
    ''' Auto-key insert on a private connection. The ID column is left out of the column list so the
    ''' server assigns it. The assigned value is then read back on the same connection and returned
    ''' as a Long. Pass a real string for every text argument: a parameter whose Value is Nothing is
    ''' treated by SqlClient as not supplied, so the server rejects the statement and the failure
    ''' surfaces as the ApplicationException.
    ''' </summary>
    Friend Shared Function Insert(ByVal strfldNLISTestingType As String, ByVal strfldNLISTestingProgram As String, ByVal strfldNLISTestingstatusCode As String, ByVal strfldNLISTestingStateCode As String, ByVal strfldNLISTestingProcessorType As String, ByVal strfldNLISTestingRegim As String, ByVal strfldNLISTestingBasis As String, ByVal blnfldNLISTestingReportable As Boolean, ByVal blnfldNLISTestingCritical As Boolean, ByVal blnfldNLISTestingResidue As Boolean, ByVal strfldNLISTestingAction As String, ByVal strfldNLISTestingInstructions As String) As Long
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Inserts a record into DB table/view "NLISTesting" using
        '   supplied values as the record's field values.
        ' Arguments:
        '   Values for the fields in the record.
        '   Caution: Be sure to assign field values whose data types match the field types in the database.
        ' Returns:
        '   The value assigned by the database to field fldNLISTestingID, if any.
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            '  Define the SQL command.
            Const strSQL As String = "INSERT INTO [NLISTesting] " _
                    & "([fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions]) " _
                    & "VALUES (@fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, @fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, @fldNLISTestingAction, @fldNLISTestingInstructions)"

            '  Create a connection and a command.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened once and kept open for both commands below. @@Identity
                ' reports the last identity value generated in this session, so reading it on a
                ' different connection would not return this row's key.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Thirty seconds is the limit for the insert itself. The identity query sets
                    ' its own limit separately.
                    scCommand.CommandTimeout = 30

                    '  Create parameters for the variable data, and assign each a value.
                    scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = strfldNLISTestingType
                    ' Parameter names must match the @ placeholders in strSQL exactly. Adding them
                    ' in the same order as the column list keeps the two easy to compare when a
                    ' column is added.
                    scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = strfldNLISTestingProgram
                    scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = strfldNLISTestingstatusCode
                    scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = strfldNLISTestingStateCode
                    scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = strfldNLISTestingProcessorType
                    scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = strfldNLISTestingRegim
                    scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = strfldNLISTestingBasis
                    ' A Boolean assigned to a Bit parameter is sent as 1 or 0.
                    scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = blnfldNLISTestingReportable
                    scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = blnfldNLISTestingCritical
                    scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = blnfldNLISTestingResidue
                    scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                    scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions

                    ' The affected-row count is ignored. A constraint or type failure raises a
                    ' SqlException here instead, which the outer Catch wraps.
                    scCommand.ExecuteNonQuery()

                End Using

                'Get sequance back without issueing another insert command
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    ' This runs only after ExecuteNonQuery has returned, on the still-open
                    ' connection, so the identity it reads comes from the insert just above.
                    scCommand.CommandTimeout = 30

                    'The SCOPE_IDENTITY() function requires SQL 2005,Prior version use @@Identity
                    Insert = CLng(scCommand.ExecuteScalar)
                End Using

                ' The explicit Close is followed by disposal when the Using block ends. An
                ' exception that skips this line still gets the connection released by that
                ' disposal.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' ThreadAbortException is re-thrown as-is, so the generic handler below never turns an
            ' abort into an ApplicationException.
            Throw

        Catch ex As Exception
            ' The original exception's text is appended to the method name, and the exception
            ' itself is kept as InnerException, so the SqlException number stays available to
            ' callers. If @@Identity comes back as DBNull, CLng fails, and that failure is also
            ' reported through this wrapper.
            Throw New ApplicationException("clsDbNLISTesting.Insert: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)

        End Try
    End Function


    ''' <summary>
    ''' Sends the key explicitly on a new connection of its own, with IDENTITY_INSERT switched on
    ''' for the table around the insert. A key already present fails at the server and surfaces as
    ''' the ApplicationException below.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldNLISTestingID As Long, ByVal strfldNLISTestingType As String, ByVal strfldNLISTestingProgram As String, ByVal strfldNLISTestingstatusCode As String, ByVal strfldNLISTestingStateCode As String, ByVal strfldNLISTestingProcessorType As String, ByVal strfldNLISTestingRegim As String, ByVal strfldNLISTestingBasis As String, ByVal blnfldNLISTestingReportable As Boolean, ByVal blnfldNLISTestingCritical As Boolean, ByVal blnfldNLISTestingResidue As Boolean, ByVal strfldNLISTestingAction As String, ByVal strfldNLISTestingInstructions As String)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Inserts a record into DB table/view "NLISTesting" using
        '   supplied values as the record's field values.
        ' Arguments:
        '   Values for the fields in the record.
        '   Caution: Be sure to assign field values whose data types match the field types in the database.
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            '  Define the SQL command.
            Const strSQL As String = "SET IDENTITY_INSERT [NLISTesting] ON; INSERT INTO [NLISTesting] " _
                    & "([fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions]) " _
                    & "VALUES (@fldNLISTestingID, @fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, @fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, @fldNLISTestingAction, @fldNLISTestingInstructions); SET IDENTITY_INSERT [NLISTesting] OFF"

            '  Create a connection and a command.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The whole three-statement batch runs as one command on this connection. The
                ' IDENTITY_INSERT setting is session-scoped and must be ON when the INSERT
                ' executes.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The thirty-second limit covers the whole batch, including both SET
                    ' statements.
                    scCommand.CommandTimeout = 30

                    '  Create parameters for the variable data, and assign each a value.
                    scCommand.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = lngfldNLISTestingID
                    ' The ID parameter is bound before the others to mirror the column order. Its
                    ' name must match the @fldNLISTestingID placeholder or the batch fails.
                    scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = strfldNLISTestingType
                    scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = strfldNLISTestingProgram
                    scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = strfldNLISTestingstatusCode
                    scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = strfldNLISTestingStateCode
                    scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = strfldNLISTestingProcessorType
                    scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = strfldNLISTestingRegim
                    scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = strfldNLISTestingBasis
                    scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = blnfldNLISTestingReportable
                    scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = blnfldNLISTestingCritical
                    scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = blnfldNLISTestingResidue
                    scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                    scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions

                    ' No key is read back here: the row keeps exactly the ID that the caller
                    ' passed in.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Closing ends the session, and the IDENTITY_INSERT setting made in the batch ends
                ' with it.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' An abort passes through unwrapped, the same as in the other overloads.
            Throw

        Catch ex As Exception
            ' The message names Insert, matching the method name, and keeps the server error as
            ' InnerException.
            Throw New ApplicationException("clsDbNLISTesting.Insert: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Auto-key insert that takes its values from a row object rather than from separate arguments.
    ''' Each parameter gets whatever drRow returns for the matching name constant. After the insert,
    ''' the server-assigned key is written back into the row's fldNLISTestingID field, so the same
    ''' object then holds the stored key.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbNLISTesting.clsDrNLISTesting)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Inserts a record into DB table/view "NLISTesting" using
        '   the field values of the suppried data row (drRow).
        ' Arguments:
        '   An instance of a clsDrNLISTesting with the record's field values.
        ' Returns:
        '   The value assigned by the database to field fldNLISTestingID, if any, is assigned back
        '   to its corresponding field in drRow.
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            '  Define the SQL command.
            Const strSQL As String = "INSERT INTO [NLISTesting] " _
                    & "([fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions]) " _
                    & "VALUES (@fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, @fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, @fldNLISTestingAction, @fldNLISTestingInstructions)"

            '  Create a connection and a command.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' One open connection serves both the insert and the identity read. As in Insert,
                ' the identity read depends on sharing the session.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Each of the two commands sets its own thirty-second limit.
                    scCommand.CommandTimeout = 30

                    '  Create parameters for the variable data, and assign each a value.
                    scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingType)
                    ' Values go through as the objects the row returns, with no conversion in this
                    ' method. The SqlDbType given to Add decides how SqlClient converts them when
                    ' the command runs.
                    scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingProgram)
                    scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingstatusCode)
                    scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingStateCode)
                    scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingProcessorType)
                    scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingRegim)
                    scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingBasis)
                    ' The row's value for a Bit field is converted by SqlClient to 1 or 0 when the
                    ' command executes. A value that cannot convert fails at that point and is
                    ' wrapped below.
                    scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingReportable)
                    scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingCritical)
                    scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingResidue)
                    scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingAction)
                    scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingInstructions)

                    ' The insert must finish before the identity query, because the write-back
                    ' below reads the key this statement produced.
                    scCommand.ExecuteNonQuery()

                End Using

                'Get sequance back without issueing another insert command
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    ' This query runs on the same connection right after the insert.
                    scCommand.CommandTimeout = 30

                    'The SCOPE_IDENTITY() function requires SQL 2005,Prior version use @@Identity
                    drRow(FieldNamefldNLISTestingID) = scCommand.ExecuteScalar
                End Using

                ' The identity value has already been stored into drRow before the connection is
                ' closed.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' The abort is re-thrown untouched.
            Throw

        Catch ex As Exception
            ' The message names InsertAutoKeys, so callers can tell which entry point failed.
            Throw New ApplicationException("clsDbNLISTesting.InsertAutoKeys: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Manual-key insert from a row object. The row's fldNLISTestingID is sent inside an
    ''' IDENTITY_INSERT ON/OFF batch on a private connection, so the stored row has exactly that
    ''' key. The row is only read, never written back.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbNLISTesting.clsDrNLISTesting)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Inserts a record into DB table/view "NLISTesting" using the field values
        '   of the suppried data row (drRow).
        ' Arguments:
        '   An instance of a clsDrNLISTesting with the record's field values.
        '   Primary key values MUST be specified in drRow.
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            '  Define the SQL command.
            Const strSQL As String = "SET IDENTITY_INSERT [NLISTesting] ON; INSERT INTO [NLISTesting] " _
                    & "([fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions]) " _
                    & "VALUES (@fldNLISTestingID, @fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, @fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, @fldNLISTestingAction, @fldNLISTestingInstructions); SET IDENTITY_INSERT [NLISTesting] OFF"

            '  Create a connection and a command.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The batch needs an open session, and the ON setting lasts only for that session.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The thirty-second limit applies to the whole batch.
                    scCommand.CommandTimeout = 30

                    '  Create parameters for the variable data, and assign each a value.
                    scCommand.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = drRow(FieldNamefldNLISTestingID)
                    ' Like the key, every field is sent as the object drRow returns, converted by
                    ' SqlClient according to the SqlDbType passed to Add.
                    scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingType)
                    scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingProgram)
                    scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingstatusCode)
                    scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingStateCode)
                    scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingProcessorType)
                    scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingRegim)
                    scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingBasis)
                    ' Bit fields rely on SqlClient converting the row's value to 1 or 0.
                    scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingReportable)
                    scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingCritical)
                    scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingResidue)
                    scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingAction)
                    scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingInstructions)

                    ' A duplicate key, or a value the column cannot hold, raises SqlException from
                    ' this call.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Disposal of the Using block follows the Close, as in the other
                ' private-connection methods.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Aborts propagate unchanged.
            Throw

        Catch ex As Exception
            ' The message text uses the name Insert, though the call came through
            ' InsertManualKeys. Search on the table name rather than the method name when tracing
            ' these errors.
            Throw New ApplicationException("clsDbNLISTesting.Insert: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)

        End Try
    End Sub


    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strfldNLISTestingType As String, ByVal strfldNLISTestingProgram As String, ByVal strfldNLISTestingstatusCode As String, ByVal strfldNLISTestingStateCode As String, ByVal strfldNLISTestingProcessorType As String, ByVal strfldNLISTestingRegim As String, ByVal strfldNLISTestingBasis As String, ByVal blnfldNLISTestingReportable As Boolean, ByVal blnfldNLISTestingCritical As Boolean, ByVal blnfldNLISTestingResidue As Boolean, ByVal strfldNLISTestingAction As String, ByVal strfldNLISTestingInstructions As String) As Long

        ' Only the commands created here are disposed. The supplied connection stays open whether
        ' the insert succeeds or fails.
        Try
            '  Define the SQL command.
            Const strSQL As String = "INSERT INTO [NLISTesting] " _
                    & "([fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions]) " _
                    & "VALUES (@fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, @fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, @fldNLISTestingAction, @fldNLISTestingInstructions)"

            '  Create a command on the supplied connection.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The thirty-second limit applies to the insert. The identity query sets its own
                ' limit below.
                scCommand.CommandTimeout = 30

                '  Create parameters for the variable data, and assign each a value.
                scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = strfldNLISTestingType
                ' Parameters are bound by name to the placeholders, so the order of these Add
                ' calls does not affect the result.
                scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = strfldNLISTestingProgram
                scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = strfldNLISTestingstatusCode
                scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = strfldNLISTestingStateCode
                scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = strfldNLISTestingProcessorType
                scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = strfldNLISTestingRegim
                scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = strfldNLISTestingBasis
                ' Boolean arguments become Bit parameters sent as 1 or 0.
                scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = blnfldNLISTestingReportable
                scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = blnfldNLISTestingCritical
                scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = blnfldNLISTestingResidue
                scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions

                ' This runs in the caller's session. If the caller has started a transaction, the
                ' command must be given it, or SqlClient refuses to execute.
                scCommand.ExecuteNonQuery()
            End Using

            'Get sequance back without issueing another insert command
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                ' This reads the last identity value generated in the caller's session, so it must
                ' follow the insert with no other insert on that connection in between.
                scCommand.CommandTimeout = 30

                'The SCOPE_IDENTITY() function requires SQL 2005,Prior version use @@Identity
                Insert = CLng(scCommand.ExecuteScalar)
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Abort is re-thrown without wrapping.
            Throw

        Catch ex As Exception
            ' The wrapper keeps the original exception as InnerException. If the identity query
            ' returns DBNull, CLng throws, and that failure is reported here too.
            Throw New ApplicationException("clsDbNLISTesting.Insert: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)

        End Try
    End Function


    ''' <summary>
    ''' Manual-key insert on a caller-owned, already-open connection. The statement carries no SET
    ''' IDENTITY_INSERT, so the server accepts the explicit key only if the caller has already
    ''' enabled IDENTITY_INSERT for NLISTesting on this session. Nothing is returned, because the
    ''' key is the one passed in.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldNLISTestingID As Long, ByVal strfldNLISTestingType As String, ByVal strfldNLISTestingProgram As String, ByVal strfldNLISTestingstatusCode As String, ByVal strfldNLISTestingStateCode As String, ByVal strfldNLISTestingProcessorType As String, ByVal strfldNLISTestingRegim As String, ByVal strfldNLISTestingBasis As String, ByVal blnfldNLISTestingReportable As Boolean, ByVal blnfldNLISTestingCritical As Boolean, ByVal blnfldNLISTestingResidue As Boolean, ByVal strfldNLISTestingAction As String, ByVal strfldNLISTestingInstructions As String)
        ' The supplied connection is neither opened nor closed here and remains in the caller's
        ' hands.
        Try
            '  Define the SQL command.
            Const strSQL As String = "INSERT INTO [NLISTesting] " _
                    & "([fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions]) " _
                    & "VALUES (@fldNLISTestingID, @fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, @fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, @fldNLISTestingAction, @fldNLISTestingInstructions)"

            '  Create a command on the supplied connection.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The thirty-second limit applies to the single insert statement.
                scCommand.CommandTimeout = 30

                '  Create parameters for the variable data, and assign each a value.

                scCommand.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = lngfldNLISTestingID

                ' The remaining fields bind exactly as in the auto-key overload. Only the ID
                ' column and its parameter differ.
                scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = strfldNLISTestingType
                scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = strfldNLISTestingProgram
                scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = strfldNLISTestingstatusCode
                scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = strfldNLISTestingStateCode
                scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = strfldNLISTestingProcessorType
                scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = strfldNLISTestingRegim
                scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = strfldNLISTestingBasis
                scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = blnfldNLISTestingReportable
                scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = blnfldNLISTestingCritical
                scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = blnfldNLISTestingResidue
                scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions

                ' A duplicate key, or an identity insert the session does not permit, raises
                ' SqlException from this call.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Aborts pass through unchanged.
            Throw

        Catch ex As Exception
            ' The failure is wrapped with the method name and the server message, and the original
            ' is kept as InnerException.
            Throw New ApplicationException("clsDbNLISTesting.Insert: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)

        End Try
    End Sub


End Class
