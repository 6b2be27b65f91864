Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbCookType

    ' Fields
    Public Const FieldNamefldCookTypeCode As String = "fldCookTypeCode"
    ''' <summary>
    ''' The Add calls in this class pass SqlDbType values directly rather than these constants, so a
    ''' type change here has to be repeated in every Add call before it takes effect.
    ''' </summary>
    Public Const FieldTypefldCookTypeCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldCookTypeDescription As String = "fldCookTypeDescription"
    Public Const FieldTypefldCookTypeDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldCookTypeActive As String = "fldCookTypeActive"
    Public Const FieldTypefldCookTypeActive As SqlDbType = SqlDbType.Bit

    ' Methods
    Friend Shared Sub Insert(ByVal strfldCookTypeCode As String, ByVal strfldCookTypeDescription As String, ByVal blnfldCookTypeActive As Boolean)

        ' Inserts one row on a connection opened and disposed here. Any server error, such as a
        ' rejected duplicate code, arrives wrapped in an ApplicationException whose InnerException
        ' holds the SqlException.
        Try

            ' String keeping the SQL statement for inserting the record.
            Dim strSQL As String = "INSERT INTO [CookType] (" & _
                                   "[fldCookTypeCode], " & _
                                   "[fldCookTypeDescription], " & _
                                   "[fldCookTypeActive]) VALUES (" & _
                                   "@fldCookTypeCode, " & _
                                   "@fldCookTypeDescription, " & _
                                   "@fldCookTypeActive)"

            ' Connection to database, returning a SqlConnection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection to the database
                scConnection.Open()

                ' Create the command object containing our query with all necessary parameters
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout
                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = strfldCookTypeCode
                    ' A Nothing string leaves the parameter value null, which SqlClient treats as
                    ' a parameter that was not supplied, so the insert fails. To store NULL the
                    ' value must be DBNull.Value.
                    scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = strfldCookTypeDescription
                    scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = blnfldCookTypeActive

                    ' Execute the query
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection to the database
                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            ' ThreadAbortException is caught first and rethrown unchanged. It derives from
            ' Exception, so this catch would wrap it if the two were swapped. Every other failure
            ' is wrapped with the method and table name, and the original is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbCookType.Insert: Error inserting record to table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same insert as Insert, but the values are read from the typed row through the FieldName
    ''' constants, so those names must match the row's column names.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrCookType)

        Try

            ' String keeping the SQL statement for inserting the record.
            Dim strSQL As String = "INSERT INTO [CookType] (" & _
                                   "[fldCookTypeCode], " & _
                                   "[fldCookTypeDescription], " & _
                                   "[fldCookTypeActive]) VALUES (" & _
                                   "@fldCookTypeCode, " & _
                                   "@fldCookTypeDescription, " & _
                                   "@fldCookTypeActive)"

            ' Connection to database, returning a SqlConnection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection to the database
                scConnection.Open()

                ' Create the command object containing our query with all necessary parameters
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout
                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeCode)
                    ' Values reach the parameters as Object straight from the row. Nothing is
                    ' converted here, so the row's column contents decide what is sent.
                    scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeDescription)
                    scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldCookTypeActive)

                    ' Execute the query
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection to the database
                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Insert: Error inserting record to table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open. It is neither opened nor closed
    ''' here, so the caller owns its lifetime. If that connection has a pending local transaction,
    ''' SqlClient refuses a command without it, and the overload taking the SqlTransaction must be
    ''' used instead.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal strfldCookTypeCode As String, ByVal strfldCookTypeDescription As String, ByVal blnfldCookTypeActive As Boolean)

        Try

            ' String keeping the SQL statement for inserting the record.
            Dim strSQL As String = "INSERT INTO [CookType] (" & _
                                   "[fldCookTypeCode], " & _
                                   "[fldCookTypeDescription], " & _
                                   "[fldCookTypeActive]) VALUES (" & _
                                   "@fldCookTypeCode, " & _
                                   "@fldCookTypeDescription, " & _
                                   "@fldCookTypeActive)"

            ' Create the command object containing our query with all necessary parameters
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = strfldCookTypeCode
                scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = strfldCookTypeDescription
                scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = blnfldCookTypeActive

                ' Execute the query
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Insert: Error inserting record to table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same caller-owned connection rules as the Insert overload above, with values taken from the
    ''' row by column name.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrCookType)

        Try

            ' String keeping the SQL statement for inserting the record.
            Dim strSQL As String = "INSERT INTO [CookType] (" & _
                                   "[fldCookTypeCode], " & _
                                   "[fldCookTypeDescription], " & _
                                   "[fldCookTypeActive]) VALUES (" & _
                                   "@fldCookTypeCode, " & _
                                   "@fldCookTypeDescription, " & _
                                   "@fldCookTypeActive)"

            ' Create the command object containing our query with all necessary parameters
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeCode)
                scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeDescription)
                scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldCookTypeActive)

                ' Execute the query
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Insert: Error inserting record to table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The command joins the caller's transaction, which must belong to scConnection. Commit and
    ''' rollback stay with the caller.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldCookTypeCode As String, ByVal strfldCookTypeDescription As String, ByVal blnfldCookTypeActive As Boolean)

        Try

            ' String keeping the SQL statement for inserting the record.
            Dim strSQL As String = "INSERT INTO [CookType] (" & _
                                   "[fldCookTypeCode], " & _
                                   "[fldCookTypeDescription], " & _
                                   "[fldCookTypeActive]) VALUES (" & _
                                   "@fldCookTypeCode, " & _
                                   "@fldCookTypeDescription, " & _
                                   "@fldCookTypeActive)"
            ' Create the command object containing our query with all necessary parameters
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = strfldCookTypeCode
                scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = strfldCookTypeDescription
                scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = blnfldCookTypeActive

                ' Execute the query
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Insert: Error inserting record to table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction. The same ownership rules apply as for the
    ''' Insert overload above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrCookType)

        Try

            ' String keeping the SQL statement for inserting the record.
            Dim strSQL As String = "INSERT INTO [CookType] (" & _
                                   "[fldCookTypeCode], " & _
                                   "[fldCookTypeDescription], " & _
                                   "[fldCookTypeActive]) VALUES (" & _
                                   "@fldCookTypeCode, " & _
                                   "@fldCookTypeDescription, " & _
                                   "@fldCookTypeActive)"
            ' Create the command object containing our query with all necessary parameters
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeCode)
                scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeDescription)
                scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldCookTypeActive)

                ' Execute the query
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Insert: Error inserting record to table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the description and active flag of the record whose code matches. The code itself is
    ''' never changed. When no record matches, nothing is updated and no error is raised, because
    ''' the affected-row count from ExecuteNonQuery is not checked.
    ''' </summary>
    Friend Shared Sub Update(ByVal strfldCookTypeCode As String, ByVal strfldCookTypeDescription As String, ByVal blnfldCookTypeActive As Boolean)

        Dim strSQL As String

        Try
            ' String keeping the SQL statement for updating the existing record.
            strSQL = "UPDATE [CookType] SET " & _
                    "[fldCookTypeDescription] = @fldCookTypeDescription, " & _
                    "[fldCookTypeActive] = @fldCookTypeActive " & _
                    "WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Connection to database, returning a SqlConnection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection to the database
                scConnection.Open()

                ' Create the command object containing the SQL statement
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout
                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = strfldCookTypeCode
                    scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = strfldCookTypeDescription
                    scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = blnfldCookTypeActive

                    ' Execute the query
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection to the database
                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Update: Error updating record in table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The key comes from the row's code column. If that value is changed in the row, a different
    ''' record is targeted rather than the existing one being renamed.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrCookType)

        Dim strSQL As String

        Try
            ' String keeping the SQL statement for updating the existing record.
            strSQL = "UPDATE [CookType] SET " & _
                     "[fldCookTypeDescription] = @fldCookTypeDescription, " & _
                     "[fldCookTypeActive] = @fldCookTypeActive " & _
                     "WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Connection to database, returning a SqlConnection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection to the database
                scConnection.Open()

                ' Create the command object containing the SQL statement
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout
                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeCode)
                    scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeDescription)
                    scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldCookTypeActive)

                    ' Execute the query
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection to the database
                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Update: Error updating record in table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal strfldCookTypeCode As String, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        ' With an empty ParamArray the SET list stays empty. The resulting "UPDATE [CookType] SET
        ' WHERE ..." is rejected by the server and surfaces as an ApplicationException.
        Dim alsSQLChuncks As List(Of String) = New List(Of String)

        ' The ApplicationException thrown for a missing '@' is raised inside this Try. The outer
        ' catch therefore wraps it again under the "clsDbCookType.Update:" prefix.
        Try

            ' Building a string containing the SQL statement for updating the existing record.
            ' Looping throug the array of SqlParameter objects to build the needed SQL statement.
            For Each spParam As SqlParameter In aspParams
                ' Checking if the parameter name starts with '@' character:
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    ' The parameter was probably not added using the SqlHandler.CreateParameter function.
                    ' Throwing an ApplicationException
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Adding the SQL fields to the string containing the fields which are going to be updated in the table
                alsSQLChuncks.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)
            Next

            ' String keeping the SQL statement for updating the existing record
            strSQL = "UPDATE [CookType] SET " & String.Join(", ", alsSQLChuncks.ToArray()) & " WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Connection to database, returning a SqlConnection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection to the database
                scConnection.Open()

                ' Create the command object containing our query with all necessary parameters
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout
                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = strfldCookTypeCode
                    ' AddRange attaches the caller's SqlParameter objects to this command. An
                    ' SqlParameter can belong to only one parameter collection, so the same
                    ' objects cannot be passed to another call afterwards. A parameter named
                    ' @fldCookTypeCode in aspParams would sit beside the key parameter added above
                    ' under the same name.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Execute the query
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection to the database
                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Update: Error updating record in table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Caller-owned, already open connection that is not closed here. This cannot be used while the
    ''' connection has a pending transaction, because the command carries none.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldCookTypeCode As String, ByVal strfldCookTypeDescription As String, ByVal blnfldCookTypeActive As Boolean)

        Dim strSQL As String

        Try
            ' String keeping the SQL statement for updating the existing record.
            strSQL = "UPDATE [CookType] SET " & _
                    "[fldCookTypeDescription] = @fldCookTypeDescription, " & _
                    "[fldCookTypeActive] = @fldCookTypeActive " & _
                    "WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Create the command object containing the SQL statement
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = strfldCookTypeCode
                scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = strfldCookTypeDescription
                scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = blnfldCookTypeActive

                ' Execute the query
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Update: Error updating record in table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on the caller's connection. The key is read from the row's code column.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrCookType)

        Dim strSQL As String

        Try
            ' String keeping the SQL statement for updating the existing record.
            strSQL = "UPDATE [CookType] SET " & _
                     "[fldCookTypeDescription] = @fldCookTypeDescription, " & _
                     "[fldCookTypeActive] = @fldCookTypeActive " & _
                     "WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Create the command object containing the SQL statement
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeCode)
                scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeDescription)
                scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldCookTypeActive)

                ' Execute the query
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Update: Error updating record in table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Column-per-parameter update on the caller's connection. The same naming, empty-list and
    ''' parameter-ownership rules apply as for the connection-less overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldCookTypeCode As String, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim alsSQLChuncks As List(Of String) = New List(Of String)

        Try

            ' Building a string containing the SQL statement for updating the existing record.
            ' Looping throug the array of SqlParameter objects to build the needed SQL statement.
            For Each spParam As SqlParameter In aspParams
                ' Checking if the parameter name starts with '@' character:
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    ' The parameter was probably not added using the SqlHandler.CreateParameter function.
                    ' Throwing an ApplicationException
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Adding the SQL fields to the string containing the fields which are going to be updated in the table
                alsSQLChuncks.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)
            Next

            ' String keeping the SQL statement for updating the existing record
            strSQL = "UPDATE [CookType] SET " & String.Join(", ", alsSQLChuncks.ToArray()) & " WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Create the command object containing our query with all necessary parameters
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = strfldCookTypeCode
                ' These parameter objects become bound to this command and cannot be added to
                ' another command afterwards.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the query
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Update: Error updating record in table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs inside the caller's transaction, which must belong to scConnection. No rows affected is
    ''' not reported as an error.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldCookTypeCode As String, ByVal strfldCookTypeDescription As String, ByVal blnfldCookTypeActive As Boolean)

        Dim strSQL As String

        Try
            ' String keeping the SQL statement for updating the existing record.
            strSQL = "UPDATE [CookType] SET " & _
                    "[fldCookTypeDescription] = @fldCookTypeDescription, " & _
                    "[fldCookTypeActive] = @fldCookTypeActive " & _
                    "WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Create the command object containing the SQL statement
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = strfldCookTypeCode
                scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = strfldCookTypeDescription
                scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = blnfldCookTypeActive

                ' Execute the query
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Update: Error updating record in table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update inside the caller's transaction. Commit and rollback stay with the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrCookType)

        Dim strSQL As String

        Try
            ' String keeping the SQL statement for updating the existing record.
            strSQL = "UPDATE [CookType] SET " & _
                     "[fldCookTypeDescription] = @fldCookTypeDescription, " & _
                     "[fldCookTypeActive] = @fldCookTypeActive " & _
                     "WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Create the command object containing the SQL statement
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeCode)
                scCommand.Parameters.Add("@fldCookTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldCookTypeDescription)
                scCommand.Parameters.Add("@fldCookTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldCookTypeActive)

                ' Execute the query
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Update: Error updating record in table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Column-per-parameter update inside the caller's transaction. The same naming, empty-list and
    ''' parameter-ownership rules apply as above.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldCookTypeCode As String, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim alsSQLChuncks As List(Of String) = New List(Of String)

        Try

            ' Building a string containing the SQL statement for updating the existing record.
            ' Looping throug the array of SqlParameter objects to build the needed SQL statement.
            For Each spParam As SqlParameter In aspParams
                ' Checking if the parameter name starts with '@' character:
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    ' The parameter was probably not added using the SqlHandler.CreateParameter function.
                    ' Throwing an ApplicationException
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Adding the SQL fields to the string containing the fields which are going to be updated in the table
                alsSQLChuncks.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)
            Next

            ' String keeping the SQL statement for updating the existing record
            strSQL = "UPDATE [CookType] SET " & String.Join(", ", alsSQLChuncks.ToArray()) & " WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Create the command object containing our query with all necessary parameters
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.Add("@fldCookTypeCode", SqlDbType.VarChar).Value = strfldCookTypeCode
                ' Added after the key parameter. The SQL text uses names, not positions, so the
                ' order here does not affect binding.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the query
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Update: Error updating record in table ""CookType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. The SELECT has
    ''' no ORDER BY, so which row comes first is not fixed by the query.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrCookType

        Dim drRow As clsDrCookType = Nothing

        Try

            ' String keeping the SQL statement for retrieving the record.
            Dim strSQL As String = "SELECT " & _
                                   "[fldCookTypeCode], " & _
                                   "[fldCookTypeDescription], " & _
                                   "[fldCookTypeActive] FROM [CookType]"

            ' Connection to database, returning a SqlConnection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection to the database
                scConnection.Open()

                ' Create the command object containing the SQL statement
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout.
                    scCommand.CommandTimeout = 30

                    ' Create the data adapter object containing the SQL command
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Create a DataTable object used to hold the returned record
                        Using dtTable As New clsDtCookType

                            ' Run the query against the database
                            daAdapter.Fill(dtTable)

                            ' All rows are filled into the table, and only the first is kept.
                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrCookType)
                            End If

                        End Using

                    End Using

                End Using

                ' Close the connection to the database
                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            ' Errors are wrapped as in the write methods. ThreadAbortException passes through
            ' unchanged.
            Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrCookType

        Dim drRow As clsDrCookType = Nothing

        Try

            ' String keeping the SQL statement for retrieving the record.
            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Column names here are taken with Trim, which strips '@' from both ends of the name.
            ' The Update overloads use TrimStart, which strips it only from the front.
            Dim alsSQLChunks As New List(Of String)

            strSQL = "SELECT " & _
                     "[fldCookTypeCode], " & _
                     "[fldCookTypeDescription], " & _
                     "[fldCookTypeActive] FROM [CookType]"

            ' Checking if there were any arguments passed to the function
            For Each spParam In aspParams
                ' Checking if the parameter objects were created using the SqlHandler.CreateParameter function
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The parameter was probably not added using the sqlHandler.CreateParameter function.
                    ' Throwing an exception
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Building the SQL statement based on the argument passed to the function
                alsSQLChunks.Add(("[" & spParam.ParameterName.Trim(CChar("@"c)) & "] = ") + spParam.ParameterName)
            Next

            ' If there are SQL statement chunks then adding them in the WHERE clause of the SQL statement.
            If alsSQLChunks.Count > 0 Then
                ' Each filter is an equality test, so under SQL Server's default ANSI_NULLS
                ' setting a parameter holding DBNull.Value matches no rows.
                strSQL &= " WHERE " & Join(alsSQLChunks.ToArray, " AND ")
            End If

            ' Connection to database, returning a SqlConnection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection to the database
                scConnection.Open()

                ' Create the command object containing our query with all necessary parameters
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout
                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create the data adapter object containing the SQL command
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Create a DataTable object to hold the records returned from the database
                        Using dtTable As New clsDtCookType

                            ' Run the query against the database
                            daAdapter.Fill(dtTable)

                            ' Further matches are read and discarded. Without an ORDER BY, which
                            ' matching row is returned is not fixed, and callers must handle
                            ' Nothing when none match.
                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrCookType)
                            End If

                        End Using

                    End Using

                End Using

                ' Close the connection to the database
                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' Do not process
            Throw
        Catch ex As Exception
            ' The '@' check above throws inside this Try, so its message also ends up wrapped with
            ' the "clsDbCookType.GetDataRow:" prefix.
            Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function

End Class
