#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsDbSupplier

#Region " Field Name Constants "

#End Region

#Region " Update Methods "

    ''' =====================================================================================
    ''' <summary>
    '''   Updates a record in the  table.
    ''' </summary>
    ''' <param name="strfldSupplierCode">An identifier for the record to update.</param>
    ''' <param name="strfldSupplierName">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierAddress">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierCity">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierPostCode">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierTel">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierFax">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierEmail">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierWeb">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierABN">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierContact1">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierContact2">The new value for the record field of the same name.</param>
    ''' <param name="blnfldSupplierActive">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierState">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierTerms">The new value for the record field of the same name.</param>
    ''' <exception cref="ApplicationException">Thrown when an error occurred trying to update the record.</exception>
    ''' <remarks></remarks>
    ''' =====================================================================================
    Friend Shared Sub Update( _
     ByVal strfldSupplierCode As String, _
     ByVal strfldSupplierName As String, _
     ByVal strfldSupplierAddress As String, _
     ByVal strfldSupplierCity As String, _
     ByVal strfldSupplierPostCode As String, _
     ByVal strfldSupplierTel As String, _
     ByVal strfldSupplierFax As String, _
     ByVal strfldSupplierEmail As String, _
     ByVal strfldSupplierWeb As String, _
     ByVal strfldSupplierABN As String, _
     ByVal strfldSupplierContact1 As String, _
     ByVal strfldSupplierContact2 As String, _
     ByVal blnfldSupplierActive As Boolean, _
     ByVal strfldSupplierState As String, _
     ByVal strfldSupplierTerms As String _
            )

        ' Define an SQLClient command to update each field of all records matching the unique key field.
        ' NOTE: In the SQL command, only the parameters are munged; field names and constants are *hard-coded*.
        Const strSqlUpdateCommand As String = "UPDATE [Supplier]" _
         & " SET [fldSupplierName] = @fldSupplierName," _
         & " [fldSupplierAddress] = @fldSupplierAddress," _
         & " [fldSupplierCity] = @fldSupplierCity," _
         & " [fldSupplierPostCode] = @fldSupplierPostCode," _
         & " [fldSupplierTel] = @fldSupplierTel," _
         & " [fldSupplierFax] = @fldSupplierFax," _
         & " [fldSupplierEmail] = @fldSupplierEmail," _
         & " [fldSupplierWeb] = @fldSupplierWeb," _
         & " [fldSupplierABN] = @fldSupplierABN," _
         & " [fldSupplierContact1] = @fldSupplierContact1," _
         & " [fldSupplierContact2] = @fldSupplierContact2," _
         & " [fldSupplierActive] = @fldSupplierActive," _
         & " [fldSupplierState] = @fldSupplierState," _
         & " [fldSupplierTerms] = @fldSupplierTerms" _
         & " WHERE [fldSupplierCode] = @fldSupplierCode"

        ' The ThreadAbortException catch must stay ahead of the general catch. It rethrows the
        ' abort unchanged, while the general catch would wrap it in an ApplicationException. Every
        ' other failure reaches the caller as an ApplicationException, with the original as
        ' InnerException and its message appended.
        Try   ' to update the record in PCSDB.

            ' Define an SQL connection and a command for that connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define an SQL command object using the above SQL and connection objects.
                Using scCommand As New SqlCommand(strSqlUpdateCommand, scConnection)

                    ' Set the command time-out to 30 seconds.
                    scCommand.CommandTimeout = 30

                    ' Add parameters for each field in the table.
                    scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode
                    ' Parameters are bound by name, so these Add calls need not follow the SET
                    ' order. Every @name in the SQL text needs exactly one parameter here. The key
                    ' appears only in WHERE, so this cannot change a supplier's code. If no row
                    ' has that code, zero rows are affected, the count is discarded and the call
                    ' returns without error.
                    scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = strfldSupplierName
                    scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = strfldSupplierAddress
                    scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = strfldSupplierCity
                    scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = strfldSupplierPostCode
                    scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = strfldSupplierTel
                    scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = strfldSupplierFax
                    ' Email and Terms go as NVarChar, so Unicode text in them is kept. The other
                    ' text fields are sent as VarChar, which is not a Unicode type.
                    scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = strfldSupplierEmail
                    scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = strfldSupplierWeb
                    scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = strfldSupplierABN
                    scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = strfldSupplierContact1
                    scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = strfldSupplierContact2
                    ' The Boolean is sent as Bit: True is stored as 1, False as 0.
                    scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = blnfldSupplierActive
                    scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = strfldSupplierState
                    ' Only Terms gets this Nothing check. A Nothing in any other string argument
                    ' is passed to ADO.NET as it is, which treats a parameter with a Nothing value
                    ' as not supplied, so the statement is refused. Pass a string, even
                    ' String.Empty, for those arguments.
                    If strfldSupplierTerms Is Nothing Then
                        scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = strfldSupplierTerms
                    End If

                    ' Execute the command.
                    scCommand.ExecuteNonQuery()

                End Using   ' scCommand

                ' Close the connection.
                scConnection.Close()

            End Using   ' scConnection

        Catch exThreadAbort As Threading.ThreadAbortException   ' the reason thrown when executing "Response.End()"
            ' ignore this exception, as it does not represent an error; just let it go
            Throw

        Catch ex As Exception

            ' Inform the calling routine of the error.
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " _
             & ex.Message, ex)

        End Try

    End Sub

    ''' =====================================================================================
    ''' <summary>
    '''   Updates a record in the  table.
    ''' </summary>
    ''' <param name="drRow">Defines the record to update.</param>
    ''' <exception cref="ApplicationException">Thrown when an error occurred trying to update the record.</exception>
    ''' <remarks>This method is useful for updating records retrieved using 
    ''' <see cref="GetDataReader(String)">GetDataReader(String)</see>,
    ''' <see cref="GetDataReaderWhere(String, SqlParameter())">GetDataReaderWhere(String,SqlParameter())</see>,
    ''' <see cref="GetDataReaderSql(String, SqlParameter())">GetDataReaderSql(String,SqlParameter())</see>,
    ''' <see cref="GetDataSet(String)">GetDataSet(String)</see>,
    ''' <see cref="GetDataSetWhere(String, SqlParameter())">GetDataSetWhere(String,SqlParameter())</see>, or
    ''' <see cref="GetDataSetSql(String, SqlParameter())">GetDataSetSql(String,SqlParameter())</see> methods.</remarks>
    ''' =====================================================================================
    Friend Shared Sub Update(ByVal drRow As clsDbSupplier.clsDrSupplier)

        ' Define an SQLClient command to update each field of all records matching the unique key field.
        ' NOTE: In the SQL command, only the parameters are munged; field names and constants are *hard-coded*.
        Const strSqlUpdateCommand As String = "UPDATE [Supplier]" _
        & " SET [fldSupplierName] = @fldSupplierName," _
        & " [fldSupplierAddress] = @fldSupplierAddress," _
        & " [fldSupplierCity] = @fldSupplierCity," _
        & " [fldSupplierPostCode] = @fldSupplierPostCode," _
        & " [fldSupplierTel] = @fldSupplierTel," _
        & " [fldSupplierFax] = @fldSupplierFax," _
        & " [fldSupplierEmail] = @fldSupplierEmail," _
        & " [fldSupplierWeb] = @fldSupplierWeb," _
        & " [fldSupplierABN] = @fldSupplierABN," _
        & " [fldSupplierContact1] = @fldSupplierContact1," _
        & " [fldSupplierContact2] = @fldSupplierContact2," _
        & " [fldSupplierActive] = @fldSupplierActive," _
        & " [fldSupplierState] = @fldSupplierState," _
        & " [fldSupplierTerms] = @fldSupplierTerms" _
        & " WHERE [fldSupplierCode] = @fldSupplierCode"

        ' Values are taken from the row as they stand, with no Nothing check for any field, Terms
        ' included; a DBNull in the row is sent as NULL. The key only selects the row and is never
        ' changed. If no row matches, zero rows are affected and the call still returns normally.
        ' Exceptions are mapped as in the first overload.
        Try   ' to update the record in PCSDB.

            ' Define an SQL connection and a command for that connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define an SQL command object using the above SQL and connection objects.
                Using scCommand As New SqlCommand(strSqlUpdateCommand, scConnection)

                    ' Set the command time-out to 30 seconds.
                    scCommand.CommandTimeout = 30

                    ' Add parameters for each field in the table.
                    scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCode)
                    ' Each value is looked up by its field-name constant, so the row must expose a
                    ' column under every one of these names.
                    scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierName)
                    scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierAddress)
                    scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCity)
                    scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierPostCode)
                    scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierTel)
                    scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierFax)
                    scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierEmail)
                    scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierWeb)
                    scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierABN)
                    scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact1)
                    scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact2)
                    ' The Active value from the row is bound as Bit, so it must convert to a
                    ' Boolean or be DBNull.
                    scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = drRow(FieldNamefldSupplierActive)
                    scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierState)
                    scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierTerms)

                    ' Execute the command.
                    scCommand.ExecuteNonQuery()

                End Using   ' scCommand

                ' Close the connection.
                scConnection.Close()

            End Using   ' scConnection

        Catch exThreadAbort As Threading.ThreadAbortException   ' the reason thrown when executing "Response.End()"
            ' ignore this exception, as it does not represent an error; just let it go
            Throw

        Catch ex As Exception

            ' Inform the calling routine of the error.
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " _
             & ex.Message, ex)

        End Try

    End Sub

    ''' =====================================================================================
    ''' <summary>
    '''   Updates a record in the  table.
    ''' </summary>
    ''' <param name="strfldSupplierCode">An identifier for the record to update.</param>
    ''' <param name="aspParams">An array of <see cref="SqlClient.SqlParameter">SqlParameter</see> objects
    '''   specifying the column and new value for each field being modified.
    ''' Each parameter's name must match the database column name, including requiring a leading "@"
    ''' in front of the field name.
    ''' Thus, to update the "Name" field in the "Customers" table,
    ''' the calling routine would set the <c>aspParams</c> parameter array to something like this:
    ''' <c>New System.Data.SqlClient.SqlParameter("@Name", SqlDbType.VarChar).Value = "Example Name"</c></param>
    ''' <exception cref="ApplicationException">Thrown when an error occurred trying to update the record.</exception>
    ''' <remarks>
    ''' </remarks>
    ''' =====================================================================================
    Friend Shared Sub Update(ByVal strfldSupplierCode As String, _
     ByVal ParamArray aspParams() As SqlParameter)

        ' Dimension a List object to add the fragments for each parameter.
        Dim alstFragments As New System.Collections.Generic.List(Of String)

        ' The SET clause is built before any connection is opened, so a bad parameter name fails
        ' without touching the database.
        Try   ' to munge the parameters into a format easier to handle.

            ' Add each to the Fragments list.
            Dim sfParam As SqlParameter

            ' Each name becomes one SET item. "@fldSupplierCity" gives "[fldSupplierCity] =
            ' @fldSupplierCity", and adding "@fldSupplierTel" gives "SET [fldSupplierCity] =
            ' @fldSupplierCity, [fldSupplierTel] = @fldSupplierTel". An empty array leaves nothing
            ' after SET, so the statement fails when run and arrives as an ApplicationException. A
            ' Nothing element fails here on ParameterName and is wrapped the same way. The same
            ' name twice puts the column twice in SET, which SQL Server refuses.
            For Each sfParam In aspParams
                ' The text after the "@" is written into the SQL as a bracketed column name rather
                ' than bound as a value, so it must name a real [Supplier] column.
                If sfParam.ParameterName.StartsWith("@") Then
                    alstFragments.Add("[" & sfParam.ParameterName.TrimStart( _
                     New Char() {"@"c}) & "] = " & sfParam.ParameterName)
                Else   ' throw an exception
                    ' This is thrown inside the Try, so the catch below wraps it. A parameter
                    ' named "fldSupplierCity" reaches the caller as "clsDbSupplier.Update: Error
                    ' updating record in table "Supplier": Parameter name missing leading '@'.
                    ' Parameter: fldSupplierCity".
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                     & "Parameter: " & sfParam.ParameterName)
                End If
            Next

        Catch exThreadAbort As Threading.ThreadAbortException   ' the reason thrown when executing "Response.End()"
            ' ignore this exception, as it does not represent an error; just let it go
            Throw

        Catch ex As Exception

            ' Inform the calling routine of the error.
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " _
             & ex.Message, ex)

        End Try

        ' Define an SQLClient command to update each listed field, except the unique key field.
        ' NOTE: In the SQL command, only the parameters are munged; field names and constants are *hard-coded*.
        Dim strSqlUpdateCommand As String = "UPDATE [Supplier]" _
         & " SET " _
         & String.Join(", ", alstFragments.ToArray()) _
         & " WHERE [fldSupplierCode] = @fldSupplierCode"

        ' The caller's own SqlParameter objects are added with AddRange. SqlClient allows a
        ' parameter in only one command's collection at a time, and this method never removes
        ' them, so each call needs new SqlParameter objects. The key is added separately, so the
        ' array should list only the fields being changed.
        Try   ' to update the record in PCSDB.

            ' Define an SQL connection and a command for that connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define an SQL command object using the above SQL and connection objects.
                Using scCommand As New SqlCommand(strSqlUpdateCommand, scConnection)

                    ' Set the command time-out to 30 seconds.
                    scCommand.CommandTimeout = 30

                    ' Add parameters for each field in the table.

                    ' The unique key field.
                    scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode

                    ' Add the listed parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Execute the command.
                    scCommand.ExecuteNonQuery()

                End Using   ' scCommand

                ' Close the connection.
                scConnection.Close()

            End Using   ' scConnection

        Catch exThreadAbort As Threading.ThreadAbortException   ' the reason thrown when executing "Response.End()"
            ' ignore this exception, as it does not represent an error; just let it go
            Throw

        Catch ex As Exception

            ' Inform the calling routine of the error.
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " _
             & ex.Message, ex)

        End Try

    End Sub

    ''' =====================================================================================
    ''' <summary>
    '''   Updates a record in the  table.
    '''   Designed to share an existing connection, rather than create a new one.
    ''' </summary>
    ''' <param name="scConnection">An open <see cref="SqlConnection">SqlConnection</see> object
    '''   to be associated with this request.</param>
    ''' <param name="strfldSupplierCode">An identifier for the record to update.</param>
    ''' <param name="strfldSupplierName">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierAddress">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierCity">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierPostCode">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierTel">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierFax">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierEmail">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierWeb">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierABN">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierContact1">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierContact2">The new value for the record field of the same name.</param>
    ''' <param name="blnfldSupplierActive">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierState">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierTerms">The new value for the record field of the same name.</param>
    ''' <exception cref="ApplicationException">Thrown when an error occurred trying to update the record.</exception>
    ''' <remarks>Designed to be called within a transaction; for one example, 
    ''' please see the code sample for <see cref="Copy(SqlClient.SqlConnection, String, String)">Copy(SqlClient.SqlConnection, String, String)</see>.</remarks>
    ''' =====================================================================================
    Friend Shared Sub Update( _
     ByVal scConnection As SqlConnection, _
     ByVal strfldSupplierCode As String, _
     ByVal strfldSupplierName As String, _
     ByVal strfldSupplierAddress As String, _
     ByVal strfldSupplierCity As String, _
     ByVal strfldSupplierPostCode As String, _
     ByVal strfldSupplierTel As String, _
     ByVal strfldSupplierFax As String, _
     ByVal strfldSupplierEmail As String, _
     ByVal strfldSupplierWeb As String, _
     ByVal strfldSupplierABN As String, _
     ByVal strfldSupplierContact1 As String, _
     ByVal strfldSupplierContact2 As String, _
     ByVal blnfldSupplierActive As Boolean, _
     ByVal strfldSupplierState As String, _
     ByVal strfldSupplierTerms As String _
            )

        ' Define an SQLClient command to update each field of all records matching the unique key field.
        ' NOTE: In the SQL command, only the parameters are munged; field names and constants are *hard-coded*.
        Const strSqlUpdateCommand As String = "UPDATE [Supplier]" _
         & " SET [fldSupplierName] = @fldSupplierName," _
         & " [fldSupplierAddress] = @fldSupplierAddress," _
         & " [fldSupplierCity] = @fldSupplierCity," _
         & " [fldSupplierPostCode] = @fldSupplierPostCode," _
         & " [fldSupplierTel] = @fldSupplierTel," _
         & " [fldSupplierFax] = @fldSupplierFax," _
         & " [fldSupplierEmail] = @fldSupplierEmail," _
         & " [fldSupplierWeb] = @fldSupplierWeb," _
         & " [fldSupplierABN] = @fldSupplierABN," _
         & " [fldSupplierContact1] = @fldSupplierContact1," _
         & " [fldSupplierContact2] = @fldSupplierContact2," _
         & " [fldSupplierActive] = @fldSupplierActive," _
         & " [fldSupplierState] = @fldSupplierState," _
         & " [fldSupplierTerms] = @fldSupplierTerms" _
         & " WHERE [fldSupplierCode] = @fldSupplierCode"

        ' scConnection must already be open; only the command is disposed here, and the connection
        ' stays open for the caller. This command is given no transaction, and SqlClient runs it
        ' only while scConnection has no pending local transaction. Inside one, use the overload
        ' that takes stTransaction. Exceptions are mapped as in the first overload.
        Try   ' to update the record in PCSDB.

            ' The connection to PCSDB already exists.

            ' Define an SQL command object using the above SQL and pre-existing connection objects.
            Using scCommand As New SqlCommand(strSqlUpdateCommand, scConnection)

                ' Set the command time-out to 30 seconds.
                scCommand.CommandTimeout = 30

                ' Add parameters for each field in the table.
                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode
                ' Bound by name as in the first overload, so the Add order does not matter.
                scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = strfldSupplierName
                scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = strfldSupplierAddress
                scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = strfldSupplierCity
                scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = strfldSupplierPostCode
                scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = strfldSupplierTel
                scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = strfldSupplierFax
                ' NVarChar keeps Unicode email text; the VarChar fields do not.
                scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = strfldSupplierEmail
                scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = strfldSupplierWeb
                scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = strfldSupplierABN
                scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = strfldSupplierContact1
                scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = strfldSupplierContact2
                scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = blnfldSupplierActive
                scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = strfldSupplierState
                ' As in the first overload, only Terms has Nothing mapped to DBNull.Value; the
                ' other strings must not be Nothing.
                If strfldSupplierTerms Is Nothing Then
                    scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = strfldSupplierTerms
                End If

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using   ' scCommand

            ' Leave scConnection open; it is assumed that it will be used for subsequent activity.

        Catch exThreadAbort As Threading.ThreadAbortException   ' the reason thrown when executing "Response.End()"
            ' ignore this exception, as it does not represent an error; just let it go
            Throw

        Catch ex As Exception

            ' Inform the calling routine of the error.
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " _
             & ex.Message, ex)

        End Try

    End Sub

    ''' =====================================================================================
    ''' <summary>
    '''   Updates a record in the  table.
    '''   Designed to share an existing connection, rather than create a new one.
    ''' </summary>
    ''' <param name="scConnection">An open <see cref="SqlConnection">SqlConnection</see> object
    '''   to be associated with this request.</param>
    ''' <param name="drRow">Defines the record to update.</param>
    ''' <exception cref="ApplicationException">Thrown when an error occurred trying to update the record.</exception>
    ''' <remarks>This method is useful for updating records retrieved using 
    ''' <see cref="GetDataReader(String)">GetDataReader(String)</see>,
    ''' <see cref="GetDataReaderWhere(String, SqlParameter())">GetDataReaderWhere(String,SqlParameter())</see>,
    ''' <see cref="GetDataReaderSql(String, SqlParameter())">GetDataReaderSql(String,SqlParameter())</see>,
    ''' <see cref="GetDataSet(String)">GetDataSet(String)</see>,
    ''' <see cref="GetDataSetWhere(String, SqlParameter())">GetDataSetWhere(String,SqlParameter())</see>, or
    ''' <see cref="GetDataSetSql(String, SqlParameter())">GetDataSetSql(String,SqlParameter())</see> methods.
    ''' Designed to be called within a transaction; for one example, 
    ''' please see the code sample for <see cref="Copy(SqlClient.SqlConnection, String, String)">Copy(SqlClient.SqlConnection, String, String)</see>.</remarks>
    ''' =====================================================================================
    Friend Shared Sub Update( _
     ByVal scConnection As SqlConnection, _
     ByVal drRow As clsDbSupplier.clsDrSupplier _
            )

        ' Define an SQLClient command to update each field of all records matching the unique key field.
        ' NOTE: In the SQL command, only the parameters are munged; field names and constants are *hard-coded*.
        Const strSqlUpdateCommand As String = "UPDATE [Supplier]" _
        & " SET [fldSupplierName] = @fldSupplierName," _
        & " [fldSupplierAddress] = @fldSupplierAddress," _
        & " [fldSupplierCity] = @fldSupplierCity," _
        & " [fldSupplierPostCode] = @fldSupplierPostCode," _
        & " [fldSupplierTel] = @fldSupplierTel," _
        & " [fldSupplierFax] = @fldSupplierFax," _
        & " [fldSupplierEmail] = @fldSupplierEmail," _
        & " [fldSupplierWeb] = @fldSupplierWeb," _
        & " [fldSupplierABN] = @fldSupplierABN," _
        & " [fldSupplierContact1] = @fldSupplierContact1," _
        & " [fldSupplierContact2] = @fldSupplierContact2," _
        & " [fldSupplierActive] = @fldSupplierActive," _
        & " [fldSupplierState] = @fldSupplierState," _
        & " [fldSupplierTerms] = @fldSupplierTerms" _
        & " WHERE [fldSupplierCode] = @fldSupplierCode"

        ' scConnection must already be open and is left open. No transaction is given to the
        ' command, so it runs only while scConnection has no pending local transaction. Values
        ' come straight from the row with no Nothing check, and exceptions are mapped as in the
        ' first overload.
        Try   ' to update the record in PCSDB.

            ' The connection to PCSDB already exists.

            ' Define an SQL command object using the above SQL and pre-existing connection objects.
            Using scCommand As New SqlCommand(strSqlUpdateCommand, scConnection)

                ' Set the command time-out to 30 seconds.
                scCommand.CommandTimeout = 30

                ' Add parameters for each field in the table.
                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCode)
                ' Bound by name, so order does not matter; the key is bound above and used only in
                ' WHERE.
                scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierName)
                scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierAddress)
                scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCity)
                scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierPostCode)
                scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierTel)
                scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierFax)
                scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierEmail)
                scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierWeb)
                scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierABN)
                scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact1)
                scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact2)
                ' The row's Active value goes as Bit and must convert to a Boolean or be DBNull.
                scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = drRow(FieldNamefldSupplierActive)
                scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierState)
                scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierTerms)

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using   ' scCommand

            ' Leave scConnection open; it is assumed that it will be used for subsequent activity.

        Catch exThreadAbort As Threading.ThreadAbortException   ' the reason thrown when executing "Response.End()"
            ' ignore this exception, as it does not represent an error; just let it go
            Throw

        Catch ex As Exception

            ' Inform the calling routine of the error.
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " _
             & ex.Message, ex)

        End Try

    End Sub

    ''' =====================================================================================
    ''' <summary>
    '''   Updates a record in the  table.
    '''   Designed to share an existing connection, rather than create a new one.
    ''' </summary>
    ''' <param name="scConnection">An open <see cref="SqlConnection">SqlConnection</see> object
    '''   to be associated with this request.</param>
    ''' <param name="strfldSupplierCode">An identifier for the record to update.</param>
    ''' <param name="aspParams">An array of <see cref="SqlClient.SqlParameter">SqlParameter</see> objects
    '''   specifying the column and new value for each field being modified.
    ''' Each parameter's name must match the database column name, including requiring a leading "@"
    ''' in front of the field name.
    ''' Thus, to update the "Name" field in the "Customers" table,
    ''' the calling routine would set the <c>aspParams</c> parameter array to something like this:
    ''' <c>New System.Data.SqlClient.SqlParameter("@Name", SqlDbType.VarChar).Value = "Example Name"</c></param>
    ''' <exception cref="ApplicationException">Thrown when an error occurred trying to update the record.</exception>
    ''' <remarks>Designed to be called within a transaction; for one example, 
    ''' please see the code sample for <see cref="Copy(SqlClient.SqlConnection, String, String)">Copy(SqlClient.SqlConnection, String, String)</see>.
    ''' </remarks>
    ''' =====================================================================================
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
     ByVal strfldSupplierCode As String, _
     ByVal ParamArray aspParams() As SqlParameter)

        ' Dimension a List object to add the fragments for each parameter.
        Dim alstFragments As New System.Collections.Generic.List(Of String)

        ' The SET list is built before the command is created, so a bad name fails before anything
        ' is sent on the shared connection.
        Try   ' to munge the parameters into a format easier to handle.

            ' Add each to the Fragments list.
            Dim sfParam As SqlParameter

            ' Same mapping as the earlier ParamArray overload: "@fldSupplierTel" gives
            ' "[fldSupplierTel] = @fldSupplierTel". An empty array gives an empty SET list and
            ' fails when run. A repeated name repeats the column, which SQL Server refuses.
            For Each sfParam In aspParams
                If sfParam.ParameterName.StartsWith("@") Then
                    alstFragments.Add("[" & sfParam.ParameterName.TrimStart( _
                     New Char() {"@"c}) & "] = " & sfParam.ParameterName)
                Else   ' throw an exception
                    ' This is wrapped by the catch below, so the caller sees the
                    ' "clsDbSupplier.Update: Error updating record" prefix before this text.
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                     & "Parameter: " & sfParam.ParameterName)
                End If
            Next

        Catch exThreadAbort As Threading.ThreadAbortException   ' the reason thrown when executing "Response.End()"
            ' ignore this exception, as it does not represent an error; just let it go
            Throw

        Catch ex As Exception

            ' Inform the calling routine of the error.
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " _
             & ex.Message, ex)

        End Try

        ' Define an SQLClient command to update each listed field, except the unique key field.
        ' NOTE: In the SQL command, only the parameters are munged; field names and constants are *hard-coded*.
        Dim strSqlUpdateCommand As String = "UPDATE [Supplier]" _
         & " SET " _
         & String.Join(", ", alstFragments.ToArray()) _
         & " WHERE [fldSupplierCode] = @fldSupplierCode"

        ' scConnection must be open and is left open, and no transaction is given to the command.
        ' The array's SqlParameter objects are added themselves and stay in this command's
        ' collection, so reusing them in another call is refused by SqlClient; build new ones per
        ' call.
        Try   ' to update the record in PCSDB.

            ' The connection to PCSDB already exists.

            ' Define an SQL command object using the above SQL and pre-existing connection objects.
            Using scCommand As New SqlCommand(strSqlUpdateCommand, scConnection)

                ' Set the command time-out to 30 seconds.
                scCommand.CommandTimeout = 30

                ' Add parameters for each field in the table.

                ' The unique key field.
                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode

                ' Add the listed parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using   ' scCommand

            ' Leave scConnection open; it is assumed that it will be used for subsequent activity.

        Catch exThreadAbort As Threading.ThreadAbortException   ' the reason thrown when executing "Response.End()"
            ' ignore this exception, as it does not represent an error; just let it go
            Throw

        Catch ex As Exception

            ' Inform the calling routine of the error.
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " _
             & ex.Message, ex)

        End Try

    End Sub

    ''' =====================================================================================
    ''' <summary>
    '''   Updates a record in the  table.
    '''   Designed to share an existing connection & bound to an existing transaction, rather than
    '''   create a new one.
    ''' </summary>
    ''' <param name="scConnection">An open <see cref="SqlConnection">SqlConnection</see> object
    '''   to be associated with this request.</param>
    ''' <param name="stTransaction">An existing <see cref="System.Data.SqlClient.SqlTransaction">SqlTransaction</see>
    '''   object with which the update operation will be associated.</param>
    ''' <param name="strfldSupplierCode">An identifier for the record to update.</param>
    ''' <param name="strfldSupplierName">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierAddress">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierCity">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierPostCode">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierTel">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierFax">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierEmail">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierWeb">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierABN">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierContact1">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierContact2">The new value for the record field of the same name.</param>
    ''' <param name="blnfldSupplierActive">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierState">The new value for the record field of the same name.</param>
    ''' <param name="strfldSupplierTerms">The new value for the record field of the same name.</param>
    ''' <exception cref="ApplicationException">Thrown when an error occurred trying to update the record.</exception>
    ''' <remarks>Designed to be called within a transaction, this method does not attempt
    ''' to commit or rollback the transaction.
    ''' This is purposefully left to be the responsibility of the 
    ''' calling routine, so that it may bundle multiple calls to methods like this one, **ADO.NET** methods
    ''' or any combination thereof in one transaction.
    ''' <para>To commit the transaction, call the <c>Commit</c> method on the <c>SqlTransaction</c> object
    ''' passed to the <c>stTransaction</c> parameter, like this:</para>
    ''' <para><c>stTransaction.Commit()</c></para>
    ''' <para>To rollback the transaction (abort any changes), call the <c>Rollback</c> method on the <c>SqlTransaction</c> object
    ''' passed to the <c>stTransaction</c> parameter, like this:</para>
    ''' <para><c>stTransaction.Rollback()</c></para></remarks>
    ''' =====================================================================================
    Friend Shared Sub Update( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
     ByVal strfldSupplierCode As String, _
     ByVal strfldSupplierName As String, _
     ByVal strfldSupplierAddress As String, _
     ByVal strfldSupplierCity As String, _
     ByVal strfldSupplierPostCode As String, _
     ByVal strfldSupplierTel As String, _
     ByVal strfldSupplierFax As String, _
     ByVal strfldSupplierEmail As String, _
     ByVal strfldSupplierWeb As String, _
     ByVal strfldSupplierABN As String, _
     ByVal strfldSupplierContact1 As String, _
     ByVal strfldSupplierContact2 As String, _
     ByVal blnfldSupplierActive As Boolean, _
     ByVal strfldSupplierState As String, _
     ByVal strfldSupplierTerms As String _
            )

        ' Define an SQLClient command to update each field of all records matching the unique key field.
        ' NOTE: In the SQL command, only the parameters are munged; field names and constants are *hard-coded*.
        Const strSqlUpdateCommand As String = "UPDATE [Supplier]" _
         & " SET [fldSupplierName] = @fldSupplierName," _
         & " [fldSupplierAddress] = @fldSupplierAddress," _
         & " [fldSupplierCity] = @fldSupplierCity," _
         & " [fldSupplierPostCode] = @fldSupplierPostCode," _
         & " [fldSupplierTel] = @fldSupplierTel," _
         & " [fldSupplierFax] = @fldSupplierFax," _
         & " [fldSupplierEmail] = @fldSupplierEmail," _
         & " [fldSupplierWeb] = @fldSupplierWeb," _
         & " [fldSupplierABN] = @fldSupplierABN," _
         & " [fldSupplierContact1] = @fldSupplierContact1," _
         & " [fldSupplierContact2] = @fldSupplierContact2," _
         & " [fldSupplierActive] = @fldSupplierActive," _
         & " [fldSupplierState] = @fldSupplierState," _
         & " [fldSupplierTerms] = @fldSupplierTerms" _
         & " WHERE [fldSupplierCode] = @fldSupplierCode"

        ' The command joins stTransaction through its constructor, and SqlClient requires that
        ' transaction to belong to scConnection. Nothing is committed or rolled back here, even
        ' when the update fails: the ApplicationException goes up and the transaction stays open
        ' until the caller ends it. Only this overload enlists the command in a transaction.
        Try   ' to update the record in PCSDB.

            ' The connection to PCSDB already exists.

            ' Define an SQL command object using the above SQL and pre-existing connection objects.
            Using scCommand As New SqlCommand(strSqlUpdateCommand, scConnection, stTransaction)

                ' Set the command time-out to 30 seconds.
                scCommand.CommandTimeout = 30

                ' Add parameters for each field in the table.
                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode
                ' Parameters are matched by name, so the Add order is free; the key is bound above
                ' and used only in WHERE.
                scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = strfldSupplierName
                scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = strfldSupplierAddress
                scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = strfldSupplierCity
                scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = strfldSupplierPostCode
                scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = strfldSupplierTel
                scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = strfldSupplierFax
                scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = strfldSupplierEmail
                scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = strfldSupplierWeb
                scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = strfldSupplierABN
                scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = strfldSupplierContact1
                scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = strfldSupplierContact2
                scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = blnfldSupplierActive
                scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = strfldSupplierState
                ' Only Terms has Nothing mapped to DBNull.Value; any other Nothing string makes
                ' SqlClient report a parameter as not supplied.
                If strfldSupplierTerms Is Nothing Then
                    scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = strfldSupplierTerms
                End If

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using   ' scCommand

            ' Leave scConnection open; it is assumed that it will be used for subsequent activity.

        Catch exThreadAbort As Threading.ThreadAbortException   ' the reason thrown when executing "Response.End()"
            ' ignore this exception, as it does not represent an error; just let it go
            Throw

        Catch ex As Exception

            ' Inform the calling routine of the error.
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " _
             & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
