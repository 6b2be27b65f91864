' Writes and reads rows of the Producer table through ADO.NET SqlClient. The Update overloads key
' every statement on fldProducerID and run on a connection the caller supplies and has already
' opened. They take the new values from a typed clsDrProducer row, from one argument per column,
' or from a ParamArray of SqlParameter objects whose names also become the SET columns. The row
' and ParamArray forms exist both with and without a SqlTransaction; the per-column form exists
' only with one. The GetDataRow overloads open their own connection from
' Connection.PcsConnectionString, fill a clsDtProducer table and hand back its first row, or
' Nothing when no row matches. Every method rethrows ThreadAbortException unchanged and wraps any
' other failure in an ApplicationException that names the method and table and keeps the original
' as InnerException.
Partial Friend NotInheritable Class clsDbProducer

#Region "Field Names"

#End Region ' Field Names

#Region "Update"

    ''' <summary>
    ''' Updates a record in the database from a supplied <c>clsDrProducer</c> Object.
    ''' The record updated is based on the value of the primary key(s) in the supplied <c>clsDrProducer</c> object.
    ''' </summary>
    ''' <remarks>To update a table that contains a single column primary key, a corresponding overloaded <c>Update</c> method, 
    ''' that accepts the single primary key as an argument, is also provided.</remarks> 
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                                       ByVal drRow As clsDrProducer)

        ' Reading drRow is inside the Try as well, so a missing column or cast error reaches the
        ' caller as the same ApplicationException as a database failure.
        Try

            ' The statement assigns all twenty non-key columns and uses fldProducerID only in the
            ' WHERE clause, so only the row with that key is rewritten, and every column of it
            ' takes the row's current value.
            Dim strSql As String = "UPDATE [Producer] SET " _
                & "[fldProducerCode] = @fldProducerCode, " _
                & "[fldProducerName] = @fldProducerName, " _
                & "[fldProducerAddress] = @fldProducerAddress, " _
                & "[fldProducerCity] = @fldProducerCity, " _
                & "[fldProducerState] = @fldProducerState, " _
                & "[fldProducerTel] = @fldProducerTel, " _
                & "[fldProducerFax] = @fldProducerFax, " _
                & "[fldPRoducerEmail] = @fldPRoducerEmail, " _
                & "[fldProducerWeb] = @fldProducerWeb, " _
                & "[fldProducerContact1] = @fldProducerContact1, " _
                & "[fldProducerContact2] = @fldProducerContact2, " _
                & "[fldProducerActive] = @fldProducerActive, " _
                & "[fldProducerABN] = @fldProducerABN, " _
                & "[fldProducerAttacheCode] = @fldProducerAttacheCode, " _
                & "[fldProducerMSALicenseNumber] = @fldProducerMSALicenseNumber, " _
                & "[fldProducerPostcode] = @fldProducerPostcode, " _
                & "[fldProducerPICCode] = @fldProducerPICCode, " _
                & "[fldProducerTaxExempt] = @fldProducerTaxExempt, " _
                & "[fldProducerFile] = @fldProducerFile, " _
                & "[fldProducerLevyBioExempt] = @fldProducerLevyBioExempt " _
                & "WHERE [fldProducerID] = @fldProducerID"

            ' The command runs on the caller's connection, which must already be open; this method
            ' neither opens nor closes it. This overload sets no transaction, and SqlClient
            ' rejects a command without one while a local transaction is pending on the
            ' connection, so use the transaction overload in that case.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' Thirty-second execution limit; a slower update fails with a timeout, which is
                ' wrapped by the handler below.
                scCommand.CommandTimeout = 30
                ' Values are read from drRow through the class's FieldName column-name constants
                ' and passed as objects, so a DBNull held in the row is sent as SQL NULL with no
                ' conversion here. The declared SqlDbType fixes how each value is sent: BigInt for
                ' the key, Bit for the three flag columns and VarChar for the rest.
                scCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
                scCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCode)
                scCommand.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerName)
                scCommand.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAddress)
                scCommand.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCity)
                scCommand.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerState)
                scCommand.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerTel)
                scCommand.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFax)
                scCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldPRoducerEmail)
                scCommand.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerWeb)
                scCommand.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact1)
                scCommand.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact2)
                scCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
                scCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerABN)
                scCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAttacheCode)
                scCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerMSALicenseNumber)
                scCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPostcode)
                scCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPICCode)
                scCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerTaxExempt)
                scCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFile)
                scCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerLevyBioExempt)
                ' The affected-row count returned by ExecuteNonQuery is discarded, so a key that
                ' matches no row changes nothing and raises no error.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand

        Catch ex As System.Threading.ThreadAbortException

            ' Throw with no argument keeps the exception's type and stack trace, so an aborting
            ' thread is not reported as a data error by the general handler below.
            Throw

        Catch ex As Exception

            ' Any other failure becomes an ApplicationException whose message is the method and
            ' table prefix followed by the original message, with the original kept as
            ' InnerException for callers that need the SqlException details.
            Throw New ApplicationException("clsDbProducer.Update: Error updating record in table ""Producer"": " _
                & ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Updates a record in the database with the provided parameters.
    ''' </summary>
    ''' <remarks>To update a table that contains a single column primary key and accepts
    ''' each field's value as an argument, a corresponding overloaded <c>Update</c> method is also provided.</remarks> 
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                                       ByVal lngfldProducerID As Int64,
                                       ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        ' Holds one "[column] = @name" assignment per supplied parameter, in the order the
        ' parameters were given.
        Dim lstFieldParamPairs As New List(Of String)

        Try

            ' Each parameter name serves twice: as the placeholder in the SQL and, without its
            ' '@', as the column being set, so every name must match a Producer column exactly.
            For Each prmParameter As SqlClient.SqlParameter In aspParams
                ' The exception thrown here is inside the Try, so the caller receives it wrapped,
                ' with its text after the clsDbProducer.Update prefix.
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                   & prmParameter.ParameterName)
                End If
                ' TrimStart removes only leading '@' characters, so '@fldProducerName' yields
                ' '[fldProducerName] = @fldProducerName'.
                lstFieldParamPairs.Add("[" & prmParameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " _
                                       & prmParameter.ParameterName)
            Next

            ' For parameters @fldProducerName and @fldProducerActive the statement is UPDATE
            ' [Producer] SET [fldProducerName] = @fldProducerName, [fldProducerActive] =
            ' @fldProducerActive WHERE [fldProducerID] = @fldProducerID; columns not named keep
            ' their values. At least one parameter is needed, because with none the SET list is
            ' empty and the server rejects the statement.
            strSql = "UPDATE [Producer] SET " & String.Join(", ", lstFieldParamPairs.ToArray) _
                & " WHERE [fldProducerID] = @fldProducerID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The key is bound here as its own BigInt parameter, so aspParams must not also
                ' contain @fldProducerID, which would put two parameters of that name on the
                ' command.
                scCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                ' AddRange attaches the caller's SqlParameter objects themselves. SqlClient allows
                ' a parameter in only one collection at a time, so these objects cannot be added
                ' to another command while still attached to this one.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using ' scCommand

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' This also wraps the missing-'@' exception thrown above, so that message appears
            ' after the standard prefix.
            Throw New ApplicationException("clsDbProducer.Update: Error updating record in table ""Producer"": " _
                & ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Updates a record in the database with the provided parameters.
    ''' </summary>
    ''' <remarks>A corresponding overloaded <c>Update</c> method is
    ''' provided for tables that accept a <c>clsDrProducer</c> object</remarks> 
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                                       ByVal stTransaction As SqlClient.SqlTransaction,
                                       ByVal lngfldProducerID As Int64,
                                       ByVal strfldProducerCode As String,
                                       ByVal strfldProducerName As String,
                                       ByVal strfldProducerAddress As String,
                                       ByVal strfldProducerCity As String,
                                       ByVal strfldProducerState As String,
                                       ByVal strfldProducerTel As String,
                                       ByVal strfldProducerFax As String,
                                       ByVal strfldPRoducerEmail As String,
                                       ByVal strfldProducerWeb As String,
                                       ByVal strfldProducerContact1 As String,
                                       ByVal strfldProducerContact2 As String,
                                       ByVal blnfldProducerActive As Boolean,
                                       ByVal strfldProducerABN As String,
                                       ByVal strfldProducerAttacheCode As String,
                                       ByVal strfldProducerMSALicenseNumber As String,
                                       ByVal strfldProducerPostcode As String,
                                       ByVal strfldProducerPICCode As String,
                                       ByVal blnfldProducerTaxExempt As Boolean?,
                                       ByVal strfldProducerFile As String,
                                       ByVal blnfldProducerLevyBioExempt As Boolean?)

        Try

            ' Same twenty-column statement as the row-based overloads. Every column is
            ' overwritten, so a caller changing one field must still pass the current values of
            ' all the others.
            Dim strSql As String = "UPDATE [Producer] SET " _
                & "[fldProducerCode] = @fldProducerCode, " _
                & "[fldProducerName] = @fldProducerName, " _
                & "[fldProducerAddress] = @fldProducerAddress, " _
                & "[fldProducerCity] = @fldProducerCity, " _
                & "[fldProducerState] = @fldProducerState, " _
                & "[fldProducerTel] = @fldProducerTel, " _
                & "[fldProducerFax] = @fldProducerFax, " _
                & "[fldPRoducerEmail] = @fldPRoducerEmail, " _
                & "[fldProducerWeb] = @fldProducerWeb, " _
                & "[fldProducerContact1] = @fldProducerContact1, " _
                & "[fldProducerContact2] = @fldProducerContact2, " _
                & "[fldProducerActive] = @fldProducerActive, " _
                & "[fldProducerABN] = @fldProducerABN, " _
                & "[fldProducerAttacheCode] = @fldProducerAttacheCode, " _
                & "[fldProducerMSALicenseNumber] = @fldProducerMSALicenseNumber, " _
                & "[fldProducerPostcode] = @fldProducerPostcode, " _
                & "[fldProducerPICCode] = @fldProducerPICCode, " _
                & "[fldProducerTaxExempt] = @fldProducerTaxExempt, " _
                & "[fldProducerFile] = @fldProducerFile, " _
                & "[fldProducerLevyBioExempt] = @fldProducerLevyBioExempt " _
                & "WHERE [fldProducerID] = @fldProducerID"

            ' Passing stTransaction enlists the command in the caller's transaction on
            ' scConnection, so this update is committed or rolled back with it. Commit, rollback
            ' and closing stay with the caller.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                ' Nine arguments map Nothing to DBNull.Value, which SqlClient sends as SQL NULL:
                ' fldProducerCode, ABN, AttacheCode, MSALicenseNumber, Postcode, PICCode, File and
                ' the two nullable flags.
                If strfldProducerCode Is Nothing Then
                    scCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = strfldProducerCode
                End If
                ' Name through Contact2 are assigned exactly as passed, with no Nothing-to-DBNull
                ' step.
                scCommand.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = strfldProducerName
                scCommand.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = strfldProducerAddress
                scCommand.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = strfldProducerCity
                scCommand.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = strfldProducerState
                scCommand.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = strfldProducerTel
                scCommand.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = strfldProducerFax
                scCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = strfldPRoducerEmail
                scCommand.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = strfldProducerWeb
                scCommand.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = strfldProducerContact1
                scCommand.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = strfldProducerContact2
                ' blnfldProducerActive is a plain Boolean, so this flag always receives True or
                ' False and cannot be set to NULL through this overload.
                scCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive
                If strfldProducerABN Is Nothing Then
                    scCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = strfldProducerABN
                End If
                If strfldProducerAttacheCode Is Nothing Then
                    scCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = strfldProducerAttacheCode
                End If
                If strfldProducerMSALicenseNumber Is Nothing Then
                    scCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = strfldProducerMSALicenseNumber
                End If
                If strfldProducerPostcode Is Nothing Then
                    scCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = strfldProducerPostcode
                End If
                If strfldProducerPICCode Is Nothing Then
                    scCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = strfldProducerPICCode
                End If
                ' Is Nothing detects a Boolean? with no value. For example,
                ' blnfldProducerTaxExempt = Nothing writes NULL to fldProducerTaxExempt, while
                ' False writes 0.
                If blnfldProducerTaxExempt Is Nothing Then
                    scCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = blnfldProducerTaxExempt
                End If
                If strfldProducerFile Is Nothing Then
                    scCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = strfldProducerFile
                End If
                If blnfldProducerLevyBioExempt Is Nothing Then
                    scCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = blnfldProducerLevyBioExempt
                End If
                ' Every branch above adds its parameter and only chooses between DBNull.Value and
                ' the argument, so all twenty-one placeholders in strSql are bound before
                ' execution.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' This method does not roll back stTransaction on failure; that decision stays with
            ' the caller, who receives the wrapped exception.
            Throw New ApplicationException("clsDbProducer.Update: Error updating record in table ""Producer"": " _
                & ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Updates a record in the database from a supplied <c>clsDrProducer</c> Object.
    ''' The record updated is based on the value of the primary key(s) in the supplied <c>clsDrProducer</c> object.
    ''' </summary>
    ''' <remarks>To update a table that contains a single column primary key, a corresponding overloaded <c>Update</c> method, 
    ''' that accepts the single primary key as an argument, is also provided.</remarks> 
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                                       ByVal stTransaction As SqlClient.SqlTransaction,
                                       ByVal drRow As clsDrProducer)

        Try

            ' Identical statement to the connection-only row overload; only the command
            ' construction below differs.
            Dim strSql As String = "UPDATE [Producer] SET " _
                & "[fldProducerCode] = @fldProducerCode, " _
                & "[fldProducerName] = @fldProducerName, " _
                & "[fldProducerAddress] = @fldProducerAddress, " _
                & "[fldProducerCity] = @fldProducerCity, " _
                & "[fldProducerState] = @fldProducerState, " _
                & "[fldProducerTel] = @fldProducerTel, " _
                & "[fldProducerFax] = @fldProducerFax, " _
                & "[fldPRoducerEmail] = @fldPRoducerEmail, " _
                & "[fldProducerWeb] = @fldProducerWeb, " _
                & "[fldProducerContact1] = @fldProducerContact1, " _
                & "[fldProducerContact2] = @fldProducerContact2, " _
                & "[fldProducerActive] = @fldProducerActive, " _
                & "[fldProducerABN] = @fldProducerABN, " _
                & "[fldProducerAttacheCode] = @fldProducerAttacheCode, " _
                & "[fldProducerMSALicenseNumber] = @fldProducerMSALicenseNumber, " _
                & "[fldProducerPostcode] = @fldProducerPostcode, " _
                & "[fldProducerPICCode] = @fldProducerPICCode, " _
                & "[fldProducerTaxExempt] = @fldProducerTaxExempt, " _
                & "[fldProducerFile] = @fldProducerFile, " _
                & "[fldProducerLevyBioExempt] = @fldProducerLevyBioExempt " _
                & "WHERE [fldProducerID] = @fldProducerID"

            ' Binding the command to stTransaction lets this overload run while a transaction is
            ' open on scConnection, so the caller can commit or roll back several updates
            ' together.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The key comes from the row itself, so the row must already hold the
                ' fldProducerID of the record to change. A row whose key column is DBNull matches
                ' nothing, because NULL never compares equal in a WHERE clause.
                scCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
                scCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCode)
                scCommand.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerName)
                scCommand.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAddress)
                scCommand.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCity)
                scCommand.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerState)
                scCommand.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerTel)
                scCommand.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFax)
                scCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldPRoducerEmail)
                scCommand.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerWeb)
                scCommand.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact1)
                scCommand.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact2)
                scCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
                scCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerABN)
                scCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAttacheCode)
                scCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerMSALicenseNumber)
                scCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPostcode)
                scCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPICCode)
                ' Each flag is sent as whatever object the row holds: a DBNull writes NULL, True
                ' writes 1 and False writes 0.
                scCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerTaxExempt)
                scCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFile)
                scCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerLevyBioExempt)
                scCommand.ExecuteNonQuery()
            End Using ' scCommand

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProducer.Update: Error updating record in table ""Producer"": " _
                & ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Updates a record in the database with the provided parameters.
    ''' </summary>
    ''' <remarks>To update a table that contains a single column primary key and accepts
    ''' each field's value as an argument, a corresponding overloaded <c>Update</c> method is also provided.</remarks> 
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                                       ByVal stTransaction As SqlClient.SqlTransaction,
                                       ByVal lngfldProducerID As Int64,
                                       ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        Dim lstFieldParamPairs As New List(Of String)

        Try

            ' The SET list is built the same way as in the connection-only ParamArray overload.
            ' Parameter order sets only the order of the assignments, not which columns change.
            For Each prmParameter As SqlClient.SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                   & prmParameter.ParameterName)
                End If
                lstFieldParamPairs.Add("[" & prmParameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " _
                                       & prmParameter.ParameterName)
            Next

            ' With the single parameter @fldProducerActive the statement is UPDATE [Producer] SET
            ' [fldProducerActive] = @fldProducerActive WHERE [fldProducerID] = @fldProducerID, run
            ' inside stTransaction.
            strSql = "UPDATE [Producer] SET " & String.Join(", ", lstFieldParamPairs.ToArray) _
                & " WHERE [fldProducerID] = @fldProducerID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The separately supplied key is bound first and the caller's parameters follow.
                ' SqlClient matches parameters to placeholders by name, so their position in the
                ' collection does not matter.
                scCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using ' scCommand

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProducer.Update: Error updating record in table ""Producer"": " _
                & ex.Message, ex)

        End Try
    End Sub

#End Region ' Update

#Region "GetDataRow"

    ''' <summary>
    ''' Retrieves a single record from the database into a <c>clsDrProducer</c> Object 
    ''' </summary>
    Friend Overloads Shared Function GetDataRow() As clsDrProducer

        ' This stays Nothing unless the query returns at least one row, which is how an empty
        ' table is reported to the caller.
        Dim drReturnRow As clsDrProducer = Nothing

        Try

            ' No WHERE or ORDER BY is applied, so the result is whichever row the server returns
            ' first from the whole table. When the table holds several rows, the query does not
            ' fix which record that is.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], " _
                & "[fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], " _
                & "[fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " _
                & "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], " _
                & "[fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], " _
                & "[fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " _
                & "FROM [Producer]"

            ' This method owns its connection: it is built from Connection.PcsConnectionString,
            ' opened here and released by the Using block even when Fill throws.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The connection is already open, so Fill leaves it open rather than opening
                    ' and closing it itself.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtProducer

                            ' Filling a clsDtProducer rather than a plain DataTable is what allows
                            ' the first row to be cast to clsDrProducer below. The whole result
                            ' set is loaded even though only one row is kept.
                            sdaDataAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' Only Rows(0) is cast and returned; a failed cast would reach the
                                ' caller as the wrapped ApplicationException.
                                drReturnRow = CType(dtTable.Rows(0), clsDrProducer)
                            End If

                        End Using ' dtTable
                    End Using ' sdaDataAdapter
                End Using ' scCommand

                ' The connection is closed explicitly before the Using block disposes it. Disposal
                ' also closes it, so a failure before this line still releases the connection.
                scConnection.Close()

            End Using ' scConnection

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProducer.GetDataRow: Error retrieving data from table ""Producer"": " _
                & ex.Message, ex)

        End Try

        ' The return is outside the Try, so the caller gets a row, Nothing when nothing matched,
        ' or an exception, never a partial result.
        Return drReturnRow

    End Function

    ''' <summary>
    ''' Retrieves a single record from the database into a <c>clsDrProducer</c> Object.
    ''' </summary>
    ''' <param name="aspParams">A Parameter Array containing one or more parameters by which to filter the selection.</param>
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProducer

        Dim drReturnRow As clsDrProducer = Nothing

        Try

            Dim strSQL As String
            Dim prmParameter As SqlClient.SqlParameter
            Dim lstWhereClause As New List(Of String)

            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], " _
                & "[fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], " _
                & "[fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " _
                & "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], " _
                & "[fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], " _
                & "[fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " _
                & "FROM [Producer]"

            ' Each parameter becomes one equality test on the column named by its parameter name.
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                   & prmParameter.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so '@fldProducerCode' gives
                ' '[fldProducerCode] = @fldProducerCode'. Only equality tests are built, so ranges
                ' or LIKE patterns cannot be expressed here.
                lstWhereClause.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                                  & prmParameter.ParameterName)
            Next
            ' The tests are joined with AND, so every filter must match: @fldProducerCode and
            ' @fldProducerActive give WHERE [fldProducerCode] = @fldProducerCode AND
            ' [fldProducerActive] = @fldProducerActive. With no parameters the clause is omitted
            ' and the call behaves like the parameterless GetDataRow.
            If lstWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' A parameter whose value is DBNull produces a comparison with NULL, which is
                    ' never true in SQL, so filtering on NULL through this method returns Nothing.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtProducer

                            sdaDataAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' When several rows satisfy the filters only the first one
                                ' returned is kept. Filtering on @fldProducerID, which the Update
                                ' methods use as the record key, narrows the result to that
                                ' record.
                                drReturnRow = CType(dtTable.Rows(0), clsDrProducer)
                            End If

                        End Using ' dtTable
                    End Using ' sdaDataAdapter
                End Using ' scCommand

                scConnection.Close()

            End Using ' scConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures here, including a name without '@', carry the GetDataRow prefix rather than
            ' the Update one.
            Throw New ApplicationException("clsDbProducer.GetDataRow: Error retrieving data from table ""Producer"": " _
                & ex.Message, ex)
        End Try

        Return drReturnRow

    End Function

#End Region ' GetDataRow

End Class
