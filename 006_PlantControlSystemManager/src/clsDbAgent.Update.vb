Option Explicit On 

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbAgent
    
#Region " Configurable Field-Name Constants "
    ' You may manually edit the values of these constants to be consistent with your database.

    ' Current field names:

#End Region    ' Configurable Field-Name Constants

#Region " Table Update Methods "

    ''' <summary>
    ''' Update a row in table [dbo.Agent], using explicit primary key value(s) and field 
    ''' value(s).
    ''' </summary>
    ''' <param name="strfldAgentAttacheCode">
    ''' If Nothing, the field is set to null.
    ''' </param>
    Friend Shared Sub Update( _
                          ByVal lngfldAgentID As Long, _
              ByVal strfldAgentCode As String, _
              ByVal strfldAgentName As String, _
              ByVal strfldAgentAddress As String, _
              ByVal strfldAgentCity As String, _
              ByVal strfldAgentState As String, _
              ByVal strfldAgentPostcode As String, _
              ByVal strfldAgentTel As String, _
              ByVal strfldAgentFax As String, _
              ByVal strfldAgentEmail As String, _
              ByVal strfldAgentWeb As String, _
              ByVal strfldAgentABN As String, _
              ByVal strfldAgentContact1 As String, _
              ByVal strfldAgentContact2 As String, _
              ByVal blnfldAgentActive As Boolean, _
              ByVal strfldAgentAttacheCode As String)

        ' ---------------------------------------------------
        ' Update a row in table [dbo.Agent]
        ' ---------------------------------------------------
        Try

            ' Create the UPDATE SQL.
            Const CommandText As String = _
                 "UPDATE [Agent] SET " & _
                     "[fldAgentCode] = @fldAgentCode, " & _
                     "[fldAgentName] = @fldAgentName, " & _
                     "[fldAgentAddress] = @fldAgentAddress, " & _
                     "[fldAgentCity] = @fldAgentCity, " & _
                     "[fldAgentState] = @fldAgentState, " & _
                     "[fldAgentPostcode] = @fldAgentPostcode, " & _
                     "[fldAgentTel] = @fldAgentTel, " & _
                     "[fldAgentFax] = @fldAgentFax, " & _
                     "[fldAgentEmail] = @fldAgentEmail, " & _
                     "[fldAgentWeb] = @fldAgentWeb, " & _
                     "[fldAgentABN] = @fldAgentABN, " & _
                     "[fldAgentContact1] = @fldAgentContact1, " & _
                     "[fldAgentContact2] = @fldAgentContact2, " & _
                     "[fldAgentActive] = @fldAgentActive, " & _
                     "[fldAgentAttacheCode] = @fldAgentAttacheCode " & _
                 "WHERE [fldAgentID] = @fldAgentID"

            ' Connect to the database.
            
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened for this call only and released by the Using block,
                ' also when ExecuteNonQuery throws, so no connection outlives the call.
                cnConnection.Open()

                ' Prepare the UPDATE command (use the new Connection object).
                Using cmd As New SqlClient.SqlCommand(CommandText, cnConnection)
                    ' Thirty seconds. An update that waits longer, for example on a lock held by
                    ' another transaction, ends in a SqlException that the handler below wraps.
                    cmd.CommandTimeout = 30
                    ' Parameters with a fixed size are listed first with variable size to follow
                    '   - allows for more efficient execution of the sql statement
                    ' Populate the PK part of the WHERE clause.
                    cmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID

                    ' Populate the field values.
                    cmd.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = strfldAgentCode
                    ' Parameters bind by name, so their order in the collection does not decide
                    ' which value fills which placeholder. Every name used in CommandText must be
                    ' added exactly once.
                    cmd.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = strfldAgentName
                    cmd.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = strfldAgentAddress
                    cmd.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = strfldAgentCity
                    cmd.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = strfldAgentState
                    cmd.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = strfldAgentPostcode
                    cmd.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = strfldAgentTel
                    cmd.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = strfldAgentFax
                    cmd.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = strfldAgentEmail
                    cmd.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = strfldAgentWeb
                    cmd.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = strfldAgentABN
                    cmd.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = strfldAgentContact1
                    cmd.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = strfldAgentContact2
                    ' A Boolean maps to bit, so True is stored as 1 and False as 0.
                    cmd.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = blnfldAgentActive

                    ' Only this field turns Nothing into DBNull, so passing Nothing stores NULL.
                    ' Every other string parameter takes its value as given. A Nothing there
                    ' leaves that parameter without a value, and SQL Server rejects the command as
                    ' not supplying it, so a blank field must be passed as String.Empty.
                    If strfldAgentAttacheCode Is Nothing Then
                        cmd.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = strfldAgentAttacheCode
                    End If

                    ' The count of affected rows is discarded. An ID that matches no row changes
                    ' nothing and raises no error, and the caller cannot tell that apart from a
                    ' successful update.
                    cmd.ExecuteNonQuery()
                End Using

                ' Close the connection.
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unwrapped so the abort is not disguised as an
            ' ApplicationException. The runtime raises it again at the end of any catch block
            ' regardless.
            Throw
        Catch ex As Exception
            ' Every other failure surfaces as ApplicationException with the original kept as
            ' InnerException. This includes a failed Open, a timeout or a constraint violation.
            ' Example message: "clsDbAgent.Update: Error updating record in table "Agent": "
            ' followed by the SqlException text.
            Throw New ApplicationException("clsDbAgent.Update: Error updating record in table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Updates a database record.
    ''' </summary>
    ''' <param name="drRow">The record (row) of field values to be updated.</param>  
    Friend Shared Sub Update(ByVal drRow As clsDbAgent.clsDrAgent)

        ' --------------------------------------------------------------------
        ' Update a row in table [dbo.Agent], using a clsDrAgent.
        ' --------------------------------------------------------------------
        Try
            ' Create the UPDATE SQL. 
            Const CommandText As String = _
                 "UPDATE [Agent] SET " & _
                     "[fldAgentCode] = @fldAgentCode, " & _
                     "[fldAgentName] = @fldAgentName, " & _
                     "[fldAgentAddress] = @fldAgentAddress, " & _
                     "[fldAgentCity] = @fldAgentCity, " & _
                     "[fldAgentState] = @fldAgentState, " & _
                     "[fldAgentPostcode] = @fldAgentPostcode, " & _
                     "[fldAgentTel] = @fldAgentTel, " & _
                     "[fldAgentFax] = @fldAgentFax, " & _
                     "[fldAgentEmail] = @fldAgentEmail, " & _
                     "[fldAgentWeb] = @fldAgentWeb, " & _
                     "[fldAgentABN] = @fldAgentABN, " & _
                     "[fldAgentContact1] = @fldAgentContact1, " & _
                     "[fldAgentContact2] = @fldAgentContact2, " & _
                     "[fldAgentActive] = @fldAgentActive, " & _
                     "[fldAgentAttacheCode] = @fldAgentAttacheCode " & _
                 "WHERE [fldAgentID] = @fldAgentID"

            ' Connect to the database (use the connection string in modGlobals).
            
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Same ownership as the explicit overload: this call opens and releases its own
                ' connection.
                cnConnection.Open()

                ' Prepare the UPDATE command (use the new Connection object).
                Using cmd As New SqlClient.SqlCommand(CommandText, cnConnection)
                    ' The key comes from the row's own fldAgentID item. The update therefore lands
                    ' on whichever record that value names, or on none if no record has it.
                    cmd.CommandTimeout = 30
                    ' Parameters with a fixed size are listed first with variable size to follow
                    '   - allows for more efficient execution of the sql statement
                    ' Populate the PK part of the WHERE clause.
                    cmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow.Item(clsDbAgent.FieldNamefldAgentID)

                    ' Populate the field values.
                    cmd.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentCode)
                    ' Values are copied from the row without the Nothing-to-DBNull check that the
                    ' explicit overloads apply to the attache code. Whatever the row holds for
                    ' each item is sent as the parameter value.
                    cmd.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentName)
                    cmd.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentAddress)
                    cmd.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentCity)
                    cmd.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentState)
                    cmd.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentPostcode)
                    cmd.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentTel)
                    cmd.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentFax)
                    cmd.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentEmail)
                    cmd.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentWeb)
                    cmd.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentABN)
                    cmd.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentContact1)
                    cmd.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentContact2)
                    cmd.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = drRow.Item(clsDbAgent.FieldNamefldAgentActive)
                    cmd.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentAttacheCode)

                    ' No check on affected rows here either. A row whose ID is not in the table
                    ' leaves the table unchanged without any error.
                    cmd.ExecuteNonQuery()
                End Using

                ' Close the connection.
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unwrapped, as in the explicit overload.
            Throw
        Catch ex As Exception
            ' Same wrapping and message prefix as the other overloads.
            Throw New ApplicationException("clsDbAgent.Update: Error updating record in table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Updates selected fields of a database record.
    ''' </summary>
    ''' <param name="lngfldAgentID">
    ''' The Primary Key field [fldAgentID] value of the database record 
    ''' to be updated.
    ''' </param>
    ''' <param name="aspParams">
    ''' Any number of field values to be updated.
    ''' <para>
    ''' Each item in this array is expected to be a SqlParameter object having a Name 
    ''' value equal to the field name with a leading @ (e.g. "@fldAgentName") and a Value 
    ''' containing the corresponding updated field value.
    ''' </para>
    ''' </param>  
    Friend Shared Sub Update( _
                             ByVal lngfldAgentID As Long, _
                             ByVal ParamArray aspParams() As SqlParameter)

        ' ---------------------------------------------------
        ' Update selected fields in a specific row in table [dbo.Agent].
        ' ---------------------------------------------------
        Try
            ' Validate each SqlParameter object. The Name should be of the form "@ParameterName", 
            ' where "@ParameterName" is the name of an SQL parameter.
            Dim FieldList As New List(Of String)
            ' Each entry becomes one "[column] = @column" clause. For example, parameters
            ' @fldAgentName and @fldAgentTel give "UPDATE [Agent] SET [fldAgentName] =
            ' @fldAgentName, [fldAgentTel] = @fldAgentTel WHERE [fldAgentID] = @fldAgentID". With
            ' no parameters the list stays empty, the text reads "SET  WHERE" and execution fails
            ' with a syntax error, wrapped below.
            For Each spParam In aspParams
                ' Only the leading '@' is checked. The rest of the name is written into the SQL as
                ' a column name, so it must match a column of [Agent] or the command fails at
                ' execution.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the caller receives it wrapped by the
                    ' handler below. The message appears after the "Error updating record" prefix.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Append to the list, removing the leading "@" from the parameter name.
                FieldList.Add( _
                    "[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next

            ' Create the UPDATE SQL.
            Dim CommandText As String = _
                       "UPDATE [Agent] SET " & String.Join(", ", FieldList.ToArray()) & _
                       " WHERE [fldAgentID] = @fldAgentID"

            ' Connect to the database.
            
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Opens and releases its own connection, as in the full-row overloads.
                cnConnection.Open()

                ' Prepare the UPDATE command (use the new Connection).
                Using cmd As New SqlClient.SqlCommand(CommandText, cnConnection)
                    ' Same 30-second limit as the other overloads.
                    cmd.CommandTimeout = 30
                    ' Parameters with a fixed size are listed first with variable size to follow
                    '   - allows for more efficient execution of the sql statement
                    ' Populate the PK part of the WHERE clause.
                    cmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID

                    ' Populate the field values.
                    cmd.Parameters.AddRange(aspParams)

                    ' AddRange attaches the caller's SqlParameter objects to this command. ADO.NET
                    ' lets a parameter belong to only one collection, so the same objects cannot
                    ' be passed to a second Update call. @fldAgentID is already added, so
                    ' including it among aspParams would declare the name twice, and SQL Server
                    ' rejects that.
                    cmd.ExecuteNonQuery()
                End Using

                ' Close the connection.
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unwrapped, as above.
            Throw
        Catch ex As Exception
            ' Wrapping also covers the '@' validation failure thrown earlier in this method.
            Throw New ApplicationException("clsDbAgent.Update: Error updating record in table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Update a database row in table [dbo.Agent], using explicit primary key value(s) and field 
    ''' value(s), using an existing connection.
    ''' </summary>
    ''' <param name="scConnection">
    ''' <para>A SqlConnection object that has already been opened on the database 
    ''' containing the [dbo.Agent] table.
    ''' </para>
    ''' <para>
    ''' The method will neither close nor dispose of the connection, in case it is to be 
    ''' used again by the caller.
    ''' </para>
    ''' </param>
    ''' <param name="strfldAgentAttacheCode">
    ''' If Nothing, the field is set to null.
    ''' </param>
    Friend Shared Sub Update( _
                          ByVal scConnection As SqlClient.SqlConnection, _
                          ByVal lngfldAgentID As Long, _
              ByVal strfldAgentCode As String, _
              ByVal strfldAgentName As String, _
              ByVal strfldAgentAddress As String, _
              ByVal strfldAgentCity As String, _
              ByVal strfldAgentState As String, _
              ByVal strfldAgentPostcode As String, _
              ByVal strfldAgentTel As String, _
              ByVal strfldAgentFax As String, _
              ByVal strfldAgentEmail As String, _
              ByVal strfldAgentWeb As String, _
              ByVal strfldAgentABN As String, _
              ByVal strfldAgentContact1 As String, _
              ByVal strfldAgentContact2 As String, _
              ByVal blnfldAgentActive As Boolean, _
              ByVal strfldAgentAttacheCode As String)

        ' ---------------------------------------------------
        ' Update a row in table [dbo.Agent]
        ' ---------------------------------------------------
        Try

            ' Create the UPDATE SQL.
            Const CommandText As String = _
                 "UPDATE [Agent] SET " & _
                     "[fldAgentCode] = @fldAgentCode, " & _
                     "[fldAgentName] = @fldAgentName, " & _
                     "[fldAgentAddress] = @fldAgentAddress, " & _
                     "[fldAgentCity] = @fldAgentCity, " & _
                     "[fldAgentState] = @fldAgentState, " & _
                     "[fldAgentPostcode] = @fldAgentPostcode, " & _
                     "[fldAgentTel] = @fldAgentTel, " & _
                     "[fldAgentFax] = @fldAgentFax, " & _
                     "[fldAgentEmail] = @fldAgentEmail, " & _
                     "[fldAgentWeb] = @fldAgentWeb, " & _
                     "[fldAgentABN] = @fldAgentABN, " & _
                     "[fldAgentContact1] = @fldAgentContact1, " & _
                     "[fldAgentContact2] = @fldAgentContact2, " & _
                     "[fldAgentActive] = @fldAgentActive, " & _
                     "[fldAgentAttacheCode] = @fldAgentAttacheCode " & _
                 "WHERE [fldAgentID] = @fldAgentID"


            ' Prepare the UPDATE command (use the supplied Connection object).
            Using cmd As New SqlClient.SqlCommand(CommandText, scConnection)
                ' Uses the caller's connection as given: it must already be open and is left open
                ' afterwards. If the caller has begun a transaction on it, SqlClient refuses a
                ' command that is not enlisted in that transaction. In that case the transaction
                ' overload is the one to call.
                cmd.CommandTimeout = 30
                ' Parameters with a fixed size are listed first with variable size to follow
                '   - allows for more efficient execution of the sql statement
                ' Populate the PK part of the WHERE clause.
                cmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID

                ' Populate the field values.
                cmd.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = strfldAgentCode
                cmd.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = strfldAgentName
                cmd.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = strfldAgentAddress
                cmd.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = strfldAgentCity
                cmd.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = strfldAgentState
                cmd.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = strfldAgentPostcode
                cmd.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = strfldAgentTel
                cmd.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = strfldAgentFax
                cmd.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = strfldAgentEmail
                cmd.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = strfldAgentWeb
                cmd.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = strfldAgentABN
                cmd.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = strfldAgentContact1
                cmd.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = strfldAgentContact2
                cmd.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = blnfldAgentActive

                ' Same rule as the other explicit overloads. Nothing becomes NULL only for this
                ' field, and every other string must be non-Nothing.
                If strfldAgentAttacheCode Is Nothing Then
                    cmd.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmd.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = strfldAgentAttacheCode
                End If

                ' On a connection that is closed, ExecuteNonQuery throws
                ' InvalidOperationException, which is wrapped below like any other failure. Rows
                ' affected are not checked, so an unknown ID passes silently.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unwrapped so an abort is not reported as an update error.
            Throw
        Catch ex As Exception
            ' The supplied connection stays open after a failure; cleaning up after it is left to
            ' the caller.
            Throw New ApplicationException("clsDbAgent.Update: Error updating record in table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Updates a database record.
    ''' <para>
    ''' You must supply the connection to an existing database that has already been 
    ''' opened.
    ''' </para>
    ''' </summary>
    ''' <param name="scConnection">
    ''' <para>A SqlConnection object that has already been opened on the database 
    ''' containing the [dbo.Agent] table.
    ''' </para>
    ''' <para>
    ''' The method will neither close nor dispose of the connection, in case it is to be 
    ''' used again by the caller.
    ''' </para>
    ''' </param>
    ''' <param name="drRow">The record (row) of field values to be updated.</param>  
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal drRow As clsDbAgent.clsDrAgent)

        ' --------------------------------------------------------------------
        ' Update a row in table [dbo.Agent], using a clsDrAgent.
        ' --------------------------------------------------------------------
        Try
            ' Create the UPDATE SQL. 
            Const CommandText As String = _
                 "UPDATE [Agent] SET " & _
                     "[fldAgentCode] = @fldAgentCode, " & _
                     "[fldAgentName] = @fldAgentName, " & _
                     "[fldAgentAddress] = @fldAgentAddress, " & _
                     "[fldAgentCity] = @fldAgentCity, " & _
                     "[fldAgentState] = @fldAgentState, " & _
                     "[fldAgentPostcode] = @fldAgentPostcode, " & _
                     "[fldAgentTel] = @fldAgentTel, " & _
                     "[fldAgentFax] = @fldAgentFax, " & _
                     "[fldAgentEmail] = @fldAgentEmail, " & _
                     "[fldAgentWeb] = @fldAgentWeb, " & _
                     "[fldAgentABN] = @fldAgentABN, " & _
                     "[fldAgentContact1] = @fldAgentContact1, " & _
                     "[fldAgentContact2] = @fldAgentContact2, " & _
                     "[fldAgentActive] = @fldAgentActive, " & _
                     "[fldAgentAttacheCode] = @fldAgentAttacheCode " & _
                 "WHERE [fldAgentID] = @fldAgentID"

            ' Prepare the UPDATE command (use the supplied Connection object).
            Using cmd As New SqlClient.SqlCommand(CommandText, scConnection)
                ' Same connection rules as the explicit overload on a supplied connection. It must
                ' be open, is not closed here, and must not have a pending transaction.
                cmd.CommandTimeout = 30
                ' Parameters with a fixed size are listed first with variable size to follow
                '   - allows for more efficient execution of the sql statement
                ' Populate the PK part of the WHERE clause.
                cmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow.Item(clsDbAgent.FieldNamefldAgentID)

                ' Populate the field values.
                cmd.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentCode)
                ' Row items go to the parameters unchanged, so a null in the row is sent as the
                ' row holds it for any field, not only the attache code.
                cmd.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentName)
                cmd.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentAddress)
                cmd.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentCity)
                cmd.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentState)
                cmd.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentPostcode)
                cmd.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentTel)
                cmd.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentFax)
                cmd.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentEmail)
                cmd.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentWeb)
                cmd.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentABN)
                cmd.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentContact1)
                cmd.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentContact2)
                cmd.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = drRow.Item(clsDbAgent.FieldNamefldAgentActive)
                cmd.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = drRow.Item(clsDbAgent.FieldNamefldAgentAttacheCode)

                ' The affected-row count is discarded. A row whose ID is missing from the table
                ' leaves it unchanged.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unwrapped, as in the other overloads.
            Throw
        Catch ex As Exception
            ' The caller's connection is still open when this exception reaches it.
            Throw New ApplicationException("clsDbAgent.Update: Error updating record in table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Updates selected fields of a database record, using an existing database connection.
    ''' <para>
    ''' You must supply the connection to an existing database that has already been 
    ''' opened.
    ''' </para>
    ''' </summary>
    ''' <param name="scConnection">
    ''' <para>A SqlConnection object that has already been opened on the database 
    ''' containing the [dbo.Agent] table.
    ''' </para>
    ''' <para>
    ''' The method will neither close nor dispose of the connection, in case it is to be 
    ''' used again by the caller.
    ''' </para>
    ''' </param>
    ''' <param name="lngfldAgentID">
    ''' The Primary Key field [fldAgentID] value of the database record 
    ''' to be updated.
    ''' </param>
    ''' <param name="aspParams">
    ''' Any number of field values to be updated.
    ''' <para>
    ''' Each item in this array is expected to be a SqlParameter object having a Name 
    ''' value equal to the field name with a leading @ (e.g. "@fldAgentName") and a Value 
    ''' containing the corresponding updated field value.
    ''' </para>
    ''' </param>  
    Friend Shared Sub Update( _
                             ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal lngfldAgentID As Long, _
                             ByVal ParamArray aspParams() As SqlParameter)

        ' ---------------------------------------------------
        ' Update selected fields in a specific row in table [dbo.Agent].
        ' ---------------------------------------------------
        Try
            ' Validate each SqlParameter object. The Name should be of the form "@ParameterName", 
            ' where "@ParameterName" is the name of an SQL parameter.
            Dim FieldList As New List(Of String)
            ' Builds the SET list exactly as the connection-owning version does. The same example
            ' applies, and an empty aspParams again produces invalid SQL that fails at execution.
            For Each spParam In aspParams
                ' Only the '@' prefix is checked. The remaining text must name a real column of
                ' [Agent].
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so it reaches the caller wrapped in the
                    ' ApplicationException below.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Append to the list, removing the leading "@" from the parameter name.
                FieldList.Add( _
                    "[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next

            ' Create the UPDATE SQL.
            Dim CommandText As String = _
                       "UPDATE [Agent] SET " & String.Join(", ", FieldList.ToArray()) & _
                       " WHERE [fldAgentID] = @fldAgentID"

            ' Prepare the UPDATE command (use the supplied Connection).
            Using cmd As New SqlClient.SqlCommand(CommandText, scConnection)
                ' The supplied connection must be open and free of a pending transaction. It is
                ' neither closed nor disposed here.
                cmd.CommandTimeout = 30
                ' Parameters with a fixed size are listed first with variable size to follow
                '   - allows for more efficient execution of the sql statement
                ' Populate the PK part of the WHERE clause.
                cmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID

                ' Populate the field values.
                cmd.Parameters.AddRange(aspParams)

                ' The caller's parameter objects now belong to this command's collection and
                ' cannot be added to another command. @fldAgentID must not be among them because
                ' it is added above.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unwrapped, as above.
            Throw
        Catch ex As Exception
            ' Same message prefix; the connection stays open for the caller.
            Throw New ApplicationException("clsDbAgent.Update: Error updating record in table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Update a row in table [dbo.Agent] within an existing transaction.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection: The connection to be used when updating 
    ''' the database row.</param>
    ''' <param name="stTransaction">SQLTransaction: the transaction this update takes 
    ''' place under</param>
    ''' <param name="lngfldAgentID">Field [fldAgentID]</param>
    ''' <param name="strfldAgentCode">Field [fldAgentCode]</param>
    ''' <param name="strfldAgentName">Field [fldAgentName]</param>
    ''' <param name="strfldAgentAddress">Field [fldAgentAddress]</param>
    ''' <param name="strfldAgentCity">Field [fldAgentCity]</param>
    ''' <param name="strfldAgentState">Field [fldAgentState]</param>
    ''' <param name="strfldAgentPostcode">Field [fldAgentPostcode]</param>
    ''' <param name="strfldAgentTel">Field [fldAgentTel]</param>
    ''' <param name="strfldAgentFax">Field [fldAgentFax]</param>
    ''' <param name="strfldAgentEmail">Field [fldAgentEmail]</param>
    ''' <param name="strfldAgentWeb">Field [fldAgentWeb]</param>
    ''' <param name="strfldAgentABN">Field [fldAgentABN]</param>
    ''' <param name="strfldAgentContact1">Field [fldAgentContact1]</param>
    ''' <param name="strfldAgentContact2">Field [fldAgentContact2]</param>
    ''' <param name="blnfldAgentActive">Field [fldAgentActive]</param>
    ''' <param name="strfldAgentAttacheCode">Field [fldAgentAttacheCode]; if Nothing, the 
    ''' field is set to null.</param>
    Friend Shared Sub Update( _
                          ByVal scConnection As SqlClient.SqlConnection, _
                          ByVal stTransaction As SqlClient.SqlTransaction, _
                          ByVal lngfldAgentID As Long, _
              ByVal strfldAgentCode As String, _
              ByVal strfldAgentName As String, _
              ByVal strfldAgentAddress As String, _
              ByVal strfldAgentCity As String, _
              ByVal strfldAgentState As String, _
              ByVal strfldAgentPostcode As String, _
              ByVal strfldAgentTel As String, _
              ByVal strfldAgentFax As String, _
              ByVal strfldAgentEmail As String, _
              ByVal strfldAgentWeb As String, _
              ByVal strfldAgentABN As String, _
              ByVal strfldAgentContact1 As String, _
              ByVal strfldAgentContact2 As String, _
              ByVal blnfldAgentActive As Boolean, _
              ByVal strfldAgentAttacheCode As String)

        ' ---------------------------------------------------
        ' Update a row in table [dbo.Agent].
        ' ---------------------------------------------------
        Try

            ' Create the UPDATE CommandText.
            Const CommandText As String = _
                 "UPDATE [Agent] SET " & _
                     "[fldAgentCode] = @fldAgentCode, " & _
                     "[fldAgentName] = @fldAgentName, " & _
                     "[fldAgentAddress] = @fldAgentAddress, " & _
                     "[fldAgentCity] = @fldAgentCity, " & _
                     "[fldAgentState] = @fldAgentState, " & _
                     "[fldAgentPostcode] = @fldAgentPostcode, " & _
                     "[fldAgentTel] = @fldAgentTel, " & _
                     "[fldAgentFax] = @fldAgentFax, " & _
                     "[fldAgentEmail] = @fldAgentEmail, " & _
                     "[fldAgentWeb] = @fldAgentWeb, " & _
                     "[fldAgentABN] = @fldAgentABN, " & _
                     "[fldAgentContact1] = @fldAgentContact1, " & _
                     "[fldAgentContact2] = @fldAgentContact2, " & _
                     "[fldAgentActive] = @fldAgentActive, " & _
                     "[fldAgentAttacheCode] = @fldAgentAttacheCode " & _
                 "WHERE [fldAgentID] = @fldAgentID"

            ' Prepare the UPDATE command (use the supplied Connection object).
            Using cmd As New SqlClient.SqlCommand(CommandText, scConnection, stTransaction)
                ' The command is enlisted in stTransaction, which must belong to scConnection,
                ' otherwise SqlClient throws on execution. The update commits or rolls back with
                ' that transaction, and this method does neither.
                cmd.CommandTimeout = 30
                ' Parameters with a fixed size are listed first with variable size to follow
                '   - allows for more efficient execution of the sql statement
                ' Populate the PK part of the WHERE clause.
                cmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID

                ' Populate the field values.
                cmd.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = strfldAgentCode
                ' Bound by name as in the other overloads. Each of these strings must be
                ' non-Nothing, since only the attache code gets the DBNull conversion.
                cmd.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = strfldAgentName
                cmd.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = strfldAgentAddress
                cmd.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = strfldAgentCity
                cmd.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = strfldAgentState
                cmd.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = strfldAgentPostcode
                cmd.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = strfldAgentTel
                cmd.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = strfldAgentFax
                cmd.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = strfldAgentEmail
                cmd.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = strfldAgentWeb
                cmd.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = strfldAgentABN
                cmd.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = strfldAgentContact1
                cmd.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = strfldAgentContact2
                cmd.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = blnfldAgentActive

                ' Nothing stores NULL for this field only.
                If strfldAgentAttacheCode Is Nothing Then
                    cmd.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmd.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = strfldAgentAttacheCode
                End If

                ' Rows affected are not checked, so an unknown ID leaves the transaction without a
                ' change. A failure here does not roll back from within this method; the wrapped
                ' exception reaches the caller, who decides what happens to the transaction.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unwrapped, as in the other overloads.
            Throw
        Catch ex As Exception
            ' The original exception stays available as InnerException, and the transaction and
            ' connection are left in the caller's hands.
            Throw New ApplicationException("clsDbAgent.Update: Error updating record in table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub

#End Region ' Table Update Methods

End Class
