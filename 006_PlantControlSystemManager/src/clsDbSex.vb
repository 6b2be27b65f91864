Option Strict On
Option Explicit On
Option Infer On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSex

    ' Constants representing fields in table "Sex".
    Public Const FieldNamefldSexCode As String = "fldSexCode"
    ''' <summary>
    ''' The Parameters.Add calls below name their SqlDbType directly rather than through these
    ''' constants, so changing a column's type means changing both places.
    ''' </summary>
    Public Const FieldTypefldSexCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldSexDescription As String = "fldSexDescription"
    Public Const FieldTypefldSexDescription As SqlDbType = SqlDbType.VarChar
    ''' <summary>
    ''' Bit carries the active flag as 1 or 0.
    ''' </summary>
    Public Const FieldNamefldSexActive As String = "fldSexActive"
    Public Const FieldTypefldSexActive As SqlDbType = SqlDbType.Bit

    ' -------------------------------------------------------------------------------------
    ' Inserts a record into table "Sex" using the configured database connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Insert( _
        ByVal strfldSexCode As String, _
        ByVal strfldSexDescription As String, _
        ByVal blnfldSexActive As Boolean _
        )
        Try
            ' Create the command.
            Dim strSql As String = "INSERT INTO [Sex] ([fldSexCode], [fldSexDescription], [fldSexActive]) VALUES (@fldSexCode, @fldSexDescription, @fldSexActive)"
            ' Create and open the connection in a using block. This ensures that all resources will be closed and disposed when the code exits.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' A new connection is opened on each call, so separate calls do not share a
                ' transaction.
                scConnection.Open()
                ' Create the Sql command in a Using block so it is properly disposed.
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' The timeout is 30 seconds; a slower statement raises a timeout
                    ' SqlException, which is wrapped below.
                    scCommand.CommandTimeout = 30

                    ' Add the parameters and set the values.
                    scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                    ' A Nothing string leaves Value as null rather than DBNull.Value.
                    ' SqlClient then treats the parameter as not supplied and the statement
                    ' fails, so NULL cannot be stored through these String arguments.
                    scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = strfldSexDescription
                    ' The Boolean is sent as bit 1 for True and 0 for False.
                    scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = blnfldSexActive

                    ' Execute the query.
                    scCommand.ExecuteNonQuery()
                End Using ' scCommand disposed
                ' Reached only on success; on an exception, End Using still closes and
                ' disposes the connection.
                scConnection.Close()
            End Using ' scConnection disposed
        Catch tae As System.Threading.ThreadAbortException
            ' Rethrown unchanged so the abort is not wrapped in an ApplicationException. This
            ' Catch must stay ahead of the general one, because the first matching Catch wins.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so SqlException details such
            ' as the error number remain available to callers.
            Throw New ApplicationException("clsDbSex.Insert: Error inserting record to table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Insert

    ' -------------------------------------------------------------------------------------
    ' Inserts a record into table "Sex" using the configured database connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys( _
        ByVal drRow As clsDrSex _
        )
        Try
            ' Create the command.
            Dim strSql As String = "INSERT INTO [Sex] ([fldSexCode], [fldSexDescription], [fldSexActive]) VALUES (@fldSexCode, @fldSexDescription, @fldSexActive)"
            ' Create and open the connection in a using block. This ensures that all resources will be closed and disposed when the code exits.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create the Sql command in a Using block so it is properly disposed.
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the parameters and set the values.
                    scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSexCode)
                    ' Values are read from the row by column name, so the FieldName constants
                    ' must match the columns of clsDrSex.
                    scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSexDescription)
                    scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = drRow(FieldNamefldSexActive)

                    ' Execute the query.
                    scCommand.ExecuteNonQuery()
                End Using ' scCommand disposed
                scConnection.Close()
            End Using ' scConnection disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Insert: Error inserting record to table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' InsertManualKeys

    ' -------------------------------------------------------------------------------------
    ' Inserts a record into table "Sex" using the configured database connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal strfldSexCode As String, _
        ByVal strfldSexDescription As String, _
        ByVal blnfldSexActive As Boolean _
        )
        ' The caller owns scConnection: it must already be open, and this method neither
        ' closes nor disposes it. If the connection has a pending local transaction, SqlClient
        ' refuses a command that is not enlisted in it, so use the overload that takes
        ' stTransaction.
        Try
            ' Create the command.
            Dim strSql As String = "INSERT INTO [Sex] ([fldSexCode], [fldSexDescription], [fldSexActive]) VALUES (@fldSexCode, @fldSexDescription, @fldSexActive)"
            ' Create the Sql command in a Using block so it is properly disposed.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Add the parameters and set the values.
                scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = strfldSexDescription
                scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = blnfldSexActive

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Insert: Error inserting record to table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Insert

    ' -------------------------------------------------------------------------------------
    ' Inserts a record into table "Sex" using the configured database connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDrSex _
        )
        ' scConnection must already be open and stays open and undisposed afterwards. It
        ' cannot carry a pending local transaction, because this command is created without
        ' one.
        Try
            ' Create the command.
            Dim strSql As String = "INSERT INTO [Sex] ([fldSexCode], [fldSexDescription], [fldSexActive]) VALUES (@fldSexCode, @fldSexDescription, @fldSexActive)"
            ' Create the Sql command in a Using block so it is properly disposed.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Add the parameters and set the values.
                scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSexCode)
                scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSexDescription)
                scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = drRow(FieldNamefldSexActive)

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Insert: Error inserting record to table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' InsertManualKeys

    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strfldSexCode As String, _
        ByVal strfldSexDescription As String, _
        ByVal blnfldSexActive As Boolean _
        )
        ' stTransaction must belong to scConnection. A failure here is wrapped and rethrown
        ' but not rolled back; committing or rolling back stays with the caller.
        Try
            ' Create the command.
            Dim strSql As String = "INSERT INTO [Sex] ([fldSexCode], [fldSexDescription], [fldSexActive]) VALUES (@fldSexCode, @fldSexDescription, @fldSexActive)"
            ' Create the Sql command in a Using block so it is properly disposed.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add the parameters and set the values.
                scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = strfldSexDescription
                scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = blnfldSexActive

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Insert: Error inserting record to table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Insert

    ' -------------------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDrSex _
        )
        ' stTransaction must belong to scConnection. A failure is wrapped and rethrown without
        ' a rollback, which is left to the caller.
        Try
            ' Create the command.
            Dim strSql As String = "INSERT INTO [Sex] ([fldSexCode], [fldSexDescription], [fldSexActive]) VALUES (@fldSexCode, @fldSexDescription, @fldSexActive)"
            ' Create the Sql command in a Using block so it is properly disposed.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add the parameters and set the values.
                scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSexCode)
                scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSexDescription)
                scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = drRow(FieldNamefldSexActive)

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Insert: Error inserting record to table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' InsertManualKeys

    ' -------------------------------------------------------------------------------------
    ' Updates a record in table "Sex" using the configured database connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
        ByVal strfldSexCode As String, _
        ByVal strfldSexDescription As String, _
        ByVal blnfldSexActive As Boolean _
        )
        ' The count returned by ExecuteNonQuery is ignored, so a code with no matching row
        ' updates nothing and raises no error.
        Try
            ' Create the command.
            Dim strSql As String = "UPDATE [Sex] SET [fldSexDescription] = @fldSexDescription, [fldSexActive] = @fldSexActive WHERE [fldSexCode] = @fldSexCode"
            ' Create and open the connection in a using block. This ensures that all resources will be closed and disposed when the code exits.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create the Sql command in a Using block so it is properly disposed.
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the parameters and set the values.
                    scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                    scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = strfldSexDescription
                    scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = blnfldSexActive

                    ' Execute the query.
                    scCommand.ExecuteNonQuery()
                End Using ' scCommand disposed
                scConnection.Close()
            End Using ' scConnection disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Update: Error updating record in table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ' -------------------------------------------------------------------------------------
    ' Updates a record in table "Sex" using the configured database connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
        ByVal drRow As clsDrSex _
        )
        Try
            ' Create the command.
            Dim strSql As String = "UPDATE [Sex] SET [fldSexDescription] = @fldSexDescription, [fldSexActive] = @fldSexActive WHERE [fldSexCode] = @fldSexCode"
            ' Create and open the connection in a using block. This ensures that all resources will be closed and disposed when the code exits.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create the Sql command in a Using block so it is properly disposed.
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the parameters and set the values.
                    scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSexCode)
                    ' The WHERE key is the value fldSexCode holds in the row now, so if the
                    ' code was edited in the row, the update targets the new code.
                    scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSexDescription)
                    scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = drRow(FieldNamefldSexActive)

                    ' Execute the query.
                    scCommand.ExecuteNonQuery()
                End Using ' scCommand disposed
                scConnection.Close()
            End Using ' scConnection disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Update: Error updating record in table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ' -------------------------------------------------------------------------------------
    ' Typed function to update records in table "Sex" using the configured database 
    ' connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
        ByVal strfldSexCode As String, _
        ParamArray aspParams() As SqlParameter _
        )
        Try
            ' Create the command.
            Dim lstCols As New List(Of String)
            ' Every name must start with '@'. This check throws inside the Try, so the caller
            ' receives it as the inner exception of the "Error updating record"
            ' ApplicationException, not on its own.
            For Each ctl As SqlParameter In aspParams
                If Not ctl.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & ctl.ParameterName)
                ' The parameter name minus its leading '@' becomes the column it sets, so it
                ' must match a column of [Sex] exactly. For example, "@fldSexActive" yields
                ' "[fldSexActive] = @fldSexActive".
                lstCols.Add("[" & ctl.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & ctl.ParameterName)
            Next
            ' With two parameters the SET list reads "[fldSexDescription] =
            ' @fldSexDescription, [fldSexActive] = @fldSexActive". With no parameters the list
            ' is empty, the statement is not valid SQL, and the failure comes back wrapped in
            ' the ApplicationException below.
            Dim strSql As String = "UPDATE [Sex] SET " & String.Join(", ", lstCols.ToArray()) & " WHERE [fldSexCode] = @fldSexCode"
            ' Create and open the connection in a using block. This ensures that all resources will be closed and disposed when the code exits.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create the Sql command in a Using block so it is properly disposed.
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Add the parameters and set the values.
                    scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                    ' The key parameter is added before the caller's. Passing a parameter
                    ' named @fldSexCode in aspParams as well puts the key into the SET list
                    ' and declares the name twice, which the server rejects. A SqlParameter
                    ' can belong to only one collection, so pass new objects on each call
                    ' rather than ones already added to another command.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Execute the query.
                    scCommand.ExecuteNonQuery()
                End Using ' scCommand disposed
                scConnection.Close()
            End Using ' scConnection disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Update: Error updating record in table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ' -------------------------------------------------------------------------------------
    ' Updates a record in table "Sex" using the configured database connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal strfldSexCode As String, _
        ByVal strfldSexDescription As String, _
        ByVal blnfldSexActive As Boolean _
        )
        ' scConnection must already be open and stays open and undisposed afterwards. It
        ' cannot carry a pending local transaction, because this command is created without
        ' one.
        Try
            ' Create the command.
            Dim strSql As String = "UPDATE [Sex] SET [fldSexDescription] = @fldSexDescription, [fldSexActive] = @fldSexActive WHERE [fldSexCode] = @fldSexCode"
            ' Create the Sql command in a Using block so it is properly disposed.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Add the parameters and set the values.
                scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = strfldSexDescription
                scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = blnfldSexActive

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Update: Error updating record in table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ' -------------------------------------------------------------------------------------
    ' Updates a record in table "Sex" using the configured database connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDrSex _
        )
        ' scConnection must already be open and stays open and undisposed afterwards. It
        ' cannot carry a pending local transaction, because this command is created without
        ' one.
        Try
            ' Create the command.
            Dim strSql As String = "UPDATE [Sex] SET [fldSexDescription] = @fldSexDescription, [fldSexActive] = @fldSexActive WHERE [fldSexCode] = @fldSexCode"
            ' Create the Sql command in a Using block so it is properly disposed.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Add the parameters and set the values.
                scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSexCode)
                scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSexDescription)
                scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = drRow(FieldNamefldSexActive)

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Update: Error updating record in table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ' -------------------------------------------------------------------------------------
    ' Typed function to update records in table "Sex" using the configured database 
    ' connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal strfldSexCode As String, _
        ParamArray aspParams() As SqlParameter _
        )
        ' scConnection must already be open and is left open. Parameter names follow the same
        ' rules as the ParamArray overload that opens its own connection.
        Try
            ' Create the command.
            Dim lstCols As New List(Of String)
            For Each ctl As SqlParameter In aspParams
                If Not ctl.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & ctl.ParameterName)
                lstCols.Add("[" & ctl.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & ctl.ParameterName)
            Next
            ' An empty aspParams leaves the SET list empty, and the statement then fails on
            ' the server.
            Dim strSql As String = "UPDATE [Sex] SET " & String.Join(", ", lstCols.ToArray()) & " WHERE [fldSexCode] = @fldSexCode"
            ' Create the Sql command in a Using block so it is properly disposed.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Add the parameters and set the values.
                scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                ' The key parameter is added first. A duplicate @fldSexCode in aspParams, or a
                ' parameter already in another command's collection, makes this call fail.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Update: Error updating record in table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ' -------------------------------------------------------------------------------------
    ' Updates a record in table "Sex" using the configured database connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strfldSexCode As String, _
        ByVal strfldSexDescription As String, _
        ByVal blnfldSexActive As Boolean _
        )
        ' stTransaction must belong to scConnection. A failure is wrapped and rethrown without
        ' a rollback, which is left to the caller.
        Try
            ' Create the command.
            Dim strSql As String = "UPDATE [Sex] SET [fldSexDescription] = @fldSexDescription, [fldSexActive] = @fldSexActive WHERE [fldSexCode] = @fldSexCode"
            ' Create the Sql command in a Using block so it is properly disposed.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add the parameters and set the values.
                scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = strfldSexDescription
                scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = blnfldSexActive

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Update: Error updating record in table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDrSex _
        )
        ' stTransaction must belong to scConnection. A failure is wrapped and rethrown without
        ' a rollback, which is left to the caller.
        Try
            ' Create the command.
            Dim strSql As String = "UPDATE [Sex] SET [fldSexDescription] = @fldSexDescription, [fldSexActive] = @fldSexActive WHERE [fldSexCode] = @fldSexCode"
            ' Create the Sql command in a Using block so it is properly disposed.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add the parameters and set the values.
                scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSexCode)
                scCommand.Parameters.Add("@fldSexDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSexDescription)
                scCommand.Parameters.Add("@fldSexActive", SqlDbType.Bit).Value = drRow(FieldNamefldSexActive)

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Update: Error updating record in table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ' -------------------------------------------------------------------------------------
    ' Typed function to update records in table "Sex" using the configured database 
    ' connection.
    ' Parameters correspond to the field names and their order in the table.
    ' -------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strfldSexCode As String, _
        ParamArray aspParams() As SqlParameter _
        )
        ' stTransaction must belong to scConnection. The same naming rules as the other
        ' ParamArray overloads apply, and a failure is not rolled back here.
        Try
            ' Create the command.
            Dim lstCols As New List(Of String)
            For Each ctl As SqlParameter In aspParams
                If Not ctl.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & ctl.ParameterName)
                lstCols.Add("[" & ctl.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & ctl.ParameterName)
            Next
            ' An empty aspParams leaves the SET list empty, and the statement then fails on
            ' the server.
            Dim strSql As String = "UPDATE [Sex] SET " & String.Join(", ", lstCols.ToArray()) & " WHERE [fldSexCode] = @fldSexCode"
            ' Create the Sql command in a Using block so it is properly disposed.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add the parameters and set the values.
                scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                ' The key parameter is added first. A duplicate @fldSexCode in aspParams, or a
                ' parameter already in another command's collection, makes this call fail.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using ' scCommand disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Update: Error updating record in table ""Sex"": " & ex.Message, ex)
        End Try
    End Sub ' Update

    ' --------------------------------------------------------------------------
    Friend Shared Function GetDataRow() As clsDrSex
        ' Stays Nothing when the table is empty, so callers must test the result for Nothing.
        Dim drReturn As clsDrSex = Nothing
        Try
            ' Create the command.
            Dim strSql As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"
            ' Create and open the connection in a using block. This ensures that all resources will be closed and disposed when the code exits.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create the Sql command in a Using block so it is properly disposed.
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Fill a DataTable with values matching the query.
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        Using dtReturn As clsDtSex = New clsDtSex()
                            ' Only the first row of the whole table is kept, and without ORDER
                            ' BY the query does not fix which row that is.
                            daAdapter.Fill(dtReturn)
                            ' If there was a record found, return it as a data row.
                            If dtReturn.Rows.Count > 0 Then _
                                drReturn = CType(dtReturn.Rows(0), clsDrSex)
                        End Using ' dtReturn disposed
                    End Using ' daAdapter disposed

                End Using ' scCommand disposed
                scConnection.Close()
            End Using ' scConnection disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataRow: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try
        ' Reached only when no exception was thrown, and it returns Nothing when nothing was
        ' found.
        Return drReturn
    End Function 'GetDataRow

    '==========================================================================
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrSex
        ' Stays Nothing when no row matches, so callers must test the result for Nothing.
        Dim drReturn As clsDrSex = Nothing
        Try
            ' Create the command.
            Dim lstCols As New List(Of String)
            Dim strSql As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"
            For Each ctl As SqlParameter In aspParams
                If Not ctl.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & ctl.ParameterName)
                ' Trim strips '@' from both ends of the name, while the Update overloads strip
                ' it only from the front. "@fldSexCode" gives "[fldSexCode] = @fldSexCode"
                ' either way.
                lstCols.Add("[" & ctl.ParameterName.Trim(New Char() {"@"c}) & "] = " & ctl.ParameterName)
            Next
            ' Filters are joined with AND as equality tests, and no filters reads the whole
            ' table. Under the default ANSI_NULLS setting, "= NULL" matches nothing, so a
            ' filter whose value is DBNull finds no row.
            If lstCols.Count > 0 Then _
                strSql &= " WHERE " & Join(lstCols.ToArray(), " AND ")
            ' Create and open the connection in a using block. This ensures that all resources will be closed and disposed when the code exits.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create the Sql command in a Using block so it is properly disposed.
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Each SqlParameter can sit in only one collection, so a parameter object
                    ' already added to another command cannot be passed again here.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Fill a DataTable with values matching the query.
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        Using dtReturn As clsDtSex = New clsDtSex()
                            ' Only the first row is kept. The query has no ORDER BY, so when
                            ' several rows match it does not fix which one comes first. The
                            ' cast needs clsDtSex to produce clsDrSex rows, and an
                            ' InvalidCastException would be wrapped like any other failure.
                            daAdapter.Fill(dtReturn)
                            ' If there was a record found, return it as a data row.
                            If dtReturn.Rows.Count > 0 Then _
                                drReturn = CType(dtReturn.Rows(0), clsDrSex)
                        End Using ' dtReturn disposed
                    End Using ' daAdapter disposed

                End Using ' scCommand disposed
                scConnection.Close()
            End Using ' scConnection disposed
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataRow: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try
        ' Reached only when no exception was thrown, and it returns Nothing when no row
        ' matched.
        Return drReturn
    End Function 'GetDataRow

End Class ' clsDbSex
