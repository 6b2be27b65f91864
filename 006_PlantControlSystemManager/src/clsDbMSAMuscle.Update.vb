' Writes changes to existing rows of the MSAMuscle table, matched by fldMSAMuscleCode through a
' parameterized UPDATE. Four Update overloads share one pattern: build the statement text, attach
' the key parameter and the values, run ExecuteNonQuery, and wrap any failure in an
' ApplicationException that names the method and table. Two overloads build the SET list from
' caller-supplied SqlParameters, so only the named columns change. The other two always write
' every non-key column, either from typed arguments or from a row object. Only the first overload
' opens its own connection; the rest run on the caller's connection, which must already be open
' for ExecuteNonQuery to succeed.
Partial Friend NotInheritable Class clsDbMSAMuscle

#Region "Constants"

    ' Field name constants

#End Region ' Constants

#Region "Methods"

    ''' <summary>
    ''' Updates data in the MSAMuscle table.
    ''' </summary>
    ''' <param name="strfldMSAMuscleCode">Primary key field to match to identify record.</param>
    ''' <param name="aspParams">Array of the parameters for the record to be updated.</param>
    Friend Shared Sub Update(ByVal strfldMSAMuscleCode As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Opens and closes its own connection from the shared PCS connection string, so each call
        ' is a separate connection and round trip. Use the overload taking a SqlConnection when
        ' several updates should share one. The row count from ExecuteNonQuery is discarded, so a
        ' key that matches no row leaves the table unchanged and raises no error.
        Try
            ' Check for leading "@" in parameter name
            Dim alsNames As New List(Of String)
            ' Each parameter name serves as both the column name and the placeholder. For
            ' @fldMSAMuscleATH and @fldMSAMuscleUMB the loop yields "[fldMSAMuscleATH] =
            ' @fldMSAMuscleATH" and "[fldMSAMuscleUMB] = @fldMSAMuscleUMB", which are then joined
            ' by a comma into the SET list. A name must therefore equal a column name plus the
            ' leading @.
            For Each spParam In aspParams
                ' Without the @, the right side of the assignment would be a bare identifier
                ' rather than a parameter placeholder, so the name is rejected before any
                ' connection is opened. The catch below rewraps this exception too, so callers see
                ' the method prefix in front of it.
                If (Not (spParam.ParameterName.StartsWith("@"))) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes every leading @, so a name like @@x gives column [x] with
                ' placeholder @@x. With an empty array the SET list is empty, and the statement
                ' fails at ExecuteNonQuery, reaching the caller through the same wrapped
                ' exception.
                alsNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Build the SQL command
            Dim strSql As String = "UPDATE [MSAMuscle] SET " & String.Join(", ", alsNames.ToArray) & " WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"
            ' Create connection
            Using scn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open connection
                scn.Open()
                ' Create and initialize command
                Using scm As New SqlClient.SqlCommand(strSql, scn)
                    ' Number of seconds the server may take before the command is abandoned with a
                    ' timeout exception, which is then wrapped like any other failure.
                    scm.CommandTimeout = 30
                    ' Set parameter value
                    scm.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                    ' Load parameters
                    scm.Parameters.AddRange(aspParams)
                    ' Update data
                    scm.ExecuteNonQuery()
                End Using
                ' Close connection
                scn.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged instead of falling into the general handler
            ' below, so it is not reported as an update error. This catch must stay ahead of the
            ' Exception catch.
            Throw
        Catch ex As Exception
            ' Every other failure (connection, SQL, or the @ check above) becomes an
            ' ApplicationException whose message names the method and table. The original is kept
            ' as InnerException, so callers can still inspect the SqlException.
            Throw New ApplicationException("clsDbMSAMuscle.Update: Error updating record in table ""MSAMuscle"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ''' <summary>
    ''' Updates data in the MSAMuscle table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use for the update.</param>
    ''' <param name="strfldMSAMuscleCode">Table key field to identify record.</param>
    ''' <param name="intfldMSAMuscleHAMNo">New value for HAMNo.</param>
    ''' <param name="decfldMSAMuscleATH">New value for ATH.</param>
    ''' <param name="decfldMSAMuscleTCH">New value for TCH.</param>
    ''' <param name="decfldMSAMuscleTSH">New value for TSH.</param>
    ''' <param name="decfldMSAMuscleTLH">New value for TLH.</param>
    ''' <param name="decfldMSAMuscleTXH">New value for TXH.</param>
    ''' <param name="decfldMSAMuscleATA">New value for ATA.</param>
    ''' <param name="decfldMSAMuscleTCA">New value for TCA.</param>
    ''' <param name="decfldMSAMuscleTSA">New value for TSA.</param>
    ''' <param name="decfldMSAMuscleTLA">New value for TLA.</param>
    ''' <param name="decfldMSAMuscleTXA">New value for TXA.</param>
    ''' <param name="decfldMSAMuscleEPBI">New value for EPBI.</param>
    ''' <param name="decfldMSAMuscleUOSS">New value for UOSS.</param>
    ''' <param name="decfldMSAMuscleUMB">New value for UMB.</param>
    ''' <param name="decfldMSAMuscleSEX">New value for SEX.</param>
    ''' <param name="decfldMSAMuscleMFV">New value for MFV.</param>
    ''' <param name="decfldMSAMuscleHGPC">New value for HGPC.</param>
    ''' <param name="decfldMSAMuscleBaseGRL">New value for BaseGRL.</param>
    ''' <param name="decfldMSAMuscleBaseRST">New value for BaseRST.</param>
    ''' <param name="decfldMSAMuscleBaseSFR">New value for BaseSFR.</param>
    ''' <param name="decfldMSAMuscleBaseTSL">New value for BaseTSL.</param>
    ''' <param name="decfldMSAMuscleBaseSCT">New value for BaseSCT.</param>
    ''' <param name="decfldMSAMuscleBaseCRN">New value for BaseCRN.</param>
    ''' <param name="intfldMSAMuscleIndex">New value for Index.</param>
    ''' <param name="decfldMSAMuscleBaseSSB">New value for BaseSSB.</param>
    ''' <param name="decfldMSAMuscleBaseYAK">New value for BaseYAK.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldMSAMuscleCode As String, ByVal intfldMSAMuscleHAMNo As Integer, ByVal decfldMSAMuscleATH As Decimal, ByVal decfldMSAMuscleTCH As Decimal, ByVal decfldMSAMuscleTSH As Decimal, ByVal decfldMSAMuscleTLH As Decimal, ByVal decfldMSAMuscleTXH As Decimal, ByVal decfldMSAMuscleATA As Decimal, ByVal decfldMSAMuscleTCA As Decimal, ByVal decfldMSAMuscleTSA As Decimal, ByVal decfldMSAMuscleTLA As Decimal, ByVal decfldMSAMuscleTXA As Decimal, ByVal decfldMSAMuscleEPBI As Decimal, ByVal decfldMSAMuscleUOSS As Decimal, ByVal decfldMSAMuscleUMB As Decimal, ByVal decfldMSAMuscleSEX As Decimal, ByVal decfldMSAMuscleMFV As Decimal, ByVal decfldMSAMuscleHGPC As Decimal, ByVal decfldMSAMuscleBaseGRL As Nullable(Of Decimal), ByVal decfldMSAMuscleBaseRST As Nullable(Of Decimal), ByVal decfldMSAMuscleBaseSFR As Nullable(Of Decimal), ByVal decfldMSAMuscleBaseTSL As Nullable(Of Decimal), ByVal decfldMSAMuscleBaseSCT As Nullable(Of Decimal), ByVal decfldMSAMuscleBaseCRN As Nullable(Of Decimal), ByVal intfldMSAMuscleIndex As Nullable(Of Integer), ByVal decfldMSAMuscleBaseSSB As Nullable(Of Decimal), ByVal decfldMSAMuscleBaseYAK As Nullable(Of Decimal))
        ' Always writes all 26 non-key columns, so a caller changing one value must pass the
        ' current values of the others, or they are overwritten. The command runs on scConnection
        ' as given; this method neither opens nor closes it, which lets a caller run several
        ' updates on one open connection.
        Try
            ' Build the SQL for the UPDATE command
            Dim strSql As String = "UPDATE [MSAMuscle] SET [fldMSAMuscleHAMNo] = @fldMSAMuscleHAMNo, [fldMSAMuscleATH] = @fldMSAMuscleATH, [fldMSAMuscleTCH] = @fldMSAMuscleTCH, [fldMSAMuscleTSH] = @fldMSAMuscleTSH, [fldMSAMuscleTLH] = @fldMSAMuscleTLH, [fldMSAMuscleTXH] = @fldMSAMuscleTXH, [fldMSAMuscleATA] = @fldMSAMuscleATA, [fldMSAMuscleTCA] = @fldMSAMuscleTCA, [fldMSAMuscleTSA] = @fldMSAMuscleTSA, [fldMSAMuscleTLA] = @fldMSAMuscleTLA, [fldMSAMuscleTXA] = @fldMSAMuscleTXA, [fldMSAMuscleEPBI] = @fldMSAMuscleEPBI, [fldMSAMuscleUOSS] = @fldMSAMuscleUOSS, [fldMSAMuscleUMB] = @fldMSAMuscleUMB, [fldMSAMuscleSEX] = @fldMSAMuscleSEX, [fldMSAMuscleMFV] = @fldMSAMuscleMFV, [fldMSAMuscleHGPC] = @fldMSAMuscleHGPC, [fldMSAMuscleBaseGRL] = @fldMSAMuscleBaseGRL, [fldMSAMuscleBaseRST] = @fldMSAMuscleBaseRST, [fldMSAMuscleBaseSFR] = @fldMSAMuscleBaseSFR, [fldMSAMuscleBaseTSL] = @fldMSAMuscleBaseTSL, [fldMSAMuscleBaseSCT] = @fldMSAMuscleBaseSCT, [fldMSAMuscleBaseCRN] = @fldMSAMuscleBaseCRN, [fldMSAMuscleIndex] = @fldMSAMuscleIndex, [fldMSAMuscleBaseSSB] = @fldMSAMuscleBaseSSB, [fldMSAMuscleBaseYAK] = @fldMSAMuscleBaseYAK WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"
            ' Create and initialize command
            Using scm As New SqlClient.SqlCommand(strSql, scConnection)
                scm.CommandTimeout = 30
                ' SqlClient binds parameters by name, so these Add calls need not follow the order
                ' of the placeholders in strSql; the key is added first even though it appears
                ' last. Each name must match a placeholder exactly, or the server rejects the
                ' statement for an undeclared variable.
                scm.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                scm.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = intfldMSAMuscleHAMNo
                ' The Decimal arguments are sent as SQL money, which keeps four decimal places. A
                ' value outside the money range makes ExecuteNonQuery fail, and that failure
                ' reaches the caller as the wrapped ApplicationException.
                scm.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = decfldMSAMuscleATH
                scm.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = decfldMSAMuscleTCH
                scm.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = decfldMSAMuscleTSH
                scm.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = decfldMSAMuscleTLH
                scm.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = decfldMSAMuscleTXH
                scm.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = decfldMSAMuscleATA
                scm.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = decfldMSAMuscleTCA
                scm.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = decfldMSAMuscleTSA
                scm.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = decfldMSAMuscleTLA
                scm.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = decfldMSAMuscleTXA
                scm.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = decfldMSAMuscleEPBI
                scm.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = decfldMSAMuscleUOSS
                scm.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = decfldMSAMuscleUMB
                scm.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = decfldMSAMuscleSEX
                scm.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = decfldMSAMuscleMFV
                scm.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = decfldMSAMuscleHGPC
                ' A Nullable without a value boxes to Nothing, and SqlClient treats a parameter
                ' whose Value is Nothing as not supplied, which fails the statement. DBNull.Value
                ' is what writes SQL NULL into the column. The same branch repeats for each of the
                ' nine nullable columns.
                If Not decfldMSAMuscleBaseGRL.HasValue Then
                    scm.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Boxing a Nullable that has a value yields the plain Decimal, so the
                    ' parameter carries the number itself; for example, 12.5 is sent as money
                    ' 12.5.
                    scm.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = decfldMSAMuscleBaseGRL
                End If
                If Not decfldMSAMuscleBaseRST.HasValue Then
                    scm.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = DBNull.Value
                Else
                    scm.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = decfldMSAMuscleBaseRST
                End If
                If Not decfldMSAMuscleBaseSFR.HasValue Then
                    scm.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = DBNull.Value
                Else
                    scm.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = decfldMSAMuscleBaseSFR
                End If
                If Not decfldMSAMuscleBaseTSL.HasValue Then
                    scm.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = DBNull.Value
                Else
                    scm.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = decfldMSAMuscleBaseTSL
                End If
                If Not decfldMSAMuscleBaseSCT.HasValue Then
                    scm.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = DBNull.Value
                Else
                    scm.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = decfldMSAMuscleBaseSCT
                End If
                If Not decfldMSAMuscleBaseCRN.HasValue Then
                    scm.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = DBNull.Value
                Else
                    scm.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = decfldMSAMuscleBaseCRN
                End If
                ' Index is the only nullable Integer and is sent as SQL int rather than money. A
                ' missing value becomes NULL in the same way as for the money columns.
                If Not intfldMSAMuscleIndex.HasValue Then
                    scm.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = DBNull.Value
                Else
                    scm.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = intfldMSAMuscleIndex
                End If
                If Not decfldMSAMuscleBaseSSB.HasValue Then
                    scm.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = DBNull.Value
                Else
                    scm.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = decfldMSAMuscleBaseSSB
                End If
                If Not decfldMSAMuscleBaseYAK.HasValue Then
                    scm.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = DBNull.Value
                Else
                    scm.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = decfldMSAMuscleBaseYAK
                End If
                ' Update data
                scm.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' As in the other overloads, a thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' A connection that is not open raises InvalidOperationException at ExecuteNonQuery.
            ' It is wrapped here in the same way as any SqlException from the server.
            Throw New ApplicationException("clsDbMSAMuscle.Update: Error updating record in table ""MSAMuscle"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ''' <summary>
    ''' Updates a single row in MSAMuscle.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection to use for the update.</param>
    ''' <param name="drRow">DataRow from a clsDbMSAMuscle.clsDbtMSAMuscle DataTable.</param>
    ''' <remarks>For use when updates are batched.</remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbMSAMuscle.clsDrMSAMuscle)
        ' Reads all 27 values, key included, from drRow through the class's field name constants.
        ' The connection is used as passed and is never opened or closed here, which suits calling
        ' this once per changed row on one shared connection.
        Try
            ' Build the SQL for the UPDATE command
            Dim strSql As String = "UPDATE [MSAMuscle] SET [fldMSAMuscleHAMNo] = @fldMSAMuscleHAMNo, [fldMSAMuscleATH] = @fldMSAMuscleATH, [fldMSAMuscleTCH] = @fldMSAMuscleTCH, [fldMSAMuscleTSH] = @fldMSAMuscleTSH, [fldMSAMuscleTLH] = @fldMSAMuscleTLH, [fldMSAMuscleTXH] = @fldMSAMuscleTXH, [fldMSAMuscleATA] = @fldMSAMuscleATA, [fldMSAMuscleTCA] = @fldMSAMuscleTCA, [fldMSAMuscleTSA] = @fldMSAMuscleTSA, [fldMSAMuscleTLA] = @fldMSAMuscleTLA, [fldMSAMuscleTXA] = @fldMSAMuscleTXA, [fldMSAMuscleEPBI] = @fldMSAMuscleEPBI, [fldMSAMuscleUOSS] = @fldMSAMuscleUOSS, [fldMSAMuscleUMB] = @fldMSAMuscleUMB, [fldMSAMuscleSEX] = @fldMSAMuscleSEX, [fldMSAMuscleMFV] = @fldMSAMuscleMFV, [fldMSAMuscleHGPC] = @fldMSAMuscleHGPC, [fldMSAMuscleBaseGRL] = @fldMSAMuscleBaseGRL, [fldMSAMuscleBaseRST] = @fldMSAMuscleBaseRST, [fldMSAMuscleBaseSFR] = @fldMSAMuscleBaseSFR, [fldMSAMuscleBaseTSL] = @fldMSAMuscleBaseTSL, [fldMSAMuscleBaseSCT] = @fldMSAMuscleBaseSCT, [fldMSAMuscleBaseCRN] = @fldMSAMuscleBaseCRN, [fldMSAMuscleIndex] = @fldMSAMuscleIndex, [fldMSAMuscleBaseSSB] = @fldMSAMuscleBaseSSB, [fldMSAMuscleBaseYAK] = @fldMSAMuscleBaseYAK WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"
            ' Create and initialize command
            Using scm As New SqlClient.SqlCommand(strSql, scConnection)
                scm.CommandTimeout = 30
                ' Each row value is assigned without conversion, so whatever object the row
                ' returns is what SqlClient sends; DBNull.Value from an empty column becomes SQL
                ' NULL without the HasValue checks the typed overload needs. The key also comes
                ' from the row, so WHERE matches the code the row holds at the time of the call.
                scm.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleCode)
                scm.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleHAMNo)
                scm.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleATH)
                scm.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTCH)
                scm.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTSH)
                scm.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTLH)
                scm.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTXH)
                scm.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleATA)
                scm.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTCA)
                scm.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTSA)
                scm.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTLA)
                scm.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTXA)
                scm.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleEPBI)
                scm.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleUOSS)
                scm.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleUMB)
                scm.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleSEX)
                scm.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleMFV)
                scm.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleHGPC)
                scm.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseGRL)
                scm.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseRST)
                scm.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseSFR)
                scm.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseTSL)
                scm.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseSCT)
                scm.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseCRN)
                ' As in the typed overload, Index is the only int among the updated values; every
                ' other number from the row goes out as money.
                scm.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleIndex)
                scm.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseSSB)
                scm.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseYAK)
                ' Update data
                scm.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped.
            Throw
        Catch ex As Exception
            ' Any failure reading the row or executing the statement is wrapped with the method
            ' and table name, keeping the original as InnerException.
            Throw New ApplicationException("clsDbMSAMuscle.Update: Error updating record in table ""MSAMuscle"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ''' <summary>
    ''' Updates data in the MSAMuscle table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use for the update.</param>
    ''' <param name="strfldMSAMuscleCode">Primary key field to match to identify record.</param>
    ''' <param name="aspParams">Array of the parameters for the record to be updated.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldMSAMuscleCode As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Performs the same column-subset update as the first overload, but on the caller's open
        ' connection. Only the columns named in aspParams change; the rest of the row keeps its
        ' values. A code that matches no row changes nothing and raises no error.
        Try
            ' Check for leading "@" in parameter name
            Dim alsNames As New List(Of String)
            ' Each SqlParameter name must be a column name with a leading @. For example, a
            ' parameter named @fldMSAMuscleIndex with value 3 produces "[fldMSAMuscleIndex] =
            ' @fldMSAMuscleIndex" in the SET list and binds 3 to it.
            For Each spParam In aspParams
                ' The check runs before the command exists, so a bad name fails without touching
                ' the database. The resulting exception is rewrapped by the catch below, so its
                ' message gains the method prefix.
                If (Not (spParam.ParameterName.StartsWith("@"))) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart strips every leading @, so the bracketed column name never contains
                ' one. With no parameters the SET list is empty, and the statement fails when
                ' executed.
                alsNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Build the SQL command
            Dim strSql As String = "UPDATE [MSAMuscle] SET " & String.Join(", ", alsNames.ToArray) & " WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"
            ' Create and initialize command
            Using scm As New SqlClient.SqlCommand(strSql, scConnection)
                ' Same timeout in seconds as the other overloads; when it is exceeded, the timeout
                ' exception is wrapped below.
                scm.CommandTimeout = 30
                ' Set parameter value
                scm.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                ' Load parameters
                scm.Parameters.AddRange(aspParams)
                ' Update data
                scm.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts bypass the wrapping handler and are rethrown as they are.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the parameter-name check, keeping the original
            ' exception as InnerException for callers that need the SqlException details.
            Throw New ApplicationException("clsDbMSAMuscle.Update: Error updating record in table ""MSAMuscle"": " & ex.Message, ex)
        End Try
    End Sub ' Update

#End Region ' Methods

End Class ' clsDbMSAMuscle
