' Writes changes to one row of the Operator table, chosen by fldOperatorCode, through nine
' overloads of Update. The values come in one of three ways: as typed arguments, as a
' clsDrOperator row, or as a caller-built list of SqlParameter objects. Each of these comes in
' three connection modes: one that opens and closes its own connection from
' Connection.PcsConnectionString, one that uses the caller's open connection, and one that also
' uses the caller's transaction. Every overload returns nothing and ignores the affected-row
' count, so an unknown code changes nothing and raises no error. Failures come back as an
' ApplicationException wrapping the original, except ThreadAbortException.
Option Strict On


Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbOperator
    
    ''' <summary>
    ''' Typed-value overload that manages its own connection. Nothing strings and empty nullables
    ''' become DBNull.Value so the column is set to NULL. An empty string is not Nothing, so it is
    ''' stored as an empty string. strfldOperatorName gets no Nothing check and is assigned as
    ''' given.
    ''' </summary>
    Friend Shared Sub Update(ByVal shtfldOperatorCode As Short, ByVal strfldOperatorName As String, ByVal strfldOperatorPassword As String, ByVal blnfldOperatorMaster As Boolean, ByVal blnfldOperatorActive As Boolean, ByVal strfldOperatorDomainUser As String, ByVal strfldOperatorMSAGraderCode As String, ByVal strfldOperatorDomainIdentifier As String, ByVal intfldOperatorTimeoutMinutes As Integer?, _
            ByVal guidOperatorPreviledge As Guid?)
        
        ' The Try covers opening the connection as well as executing the command, so
        ' connection-string and login failures are wrapped the same way as SQL errors.
        Try
            ' All nine non-key columns are overwritten on every call, so a caller must pass the
            ' current value for anything it means to keep. The key appears only in the WHERE
            ' clause and cannot be changed here.
            Const strSQL As String = "UPDATE [Operator] SET [fldOperatorName] = @fldOperatorName, [fldOperatorPassword] = @fldOperatorPassword, [fldOperatorMaster] = @fldOperatorMaster, [fldOperatorActive] = @fldOperatorActive, [fldOperatorDomainUser] = @fldOperatorDomainUser, [fldOperatorMSAGraderCode] = @fldOperatorMSAGraderCode, [fldOperatorDomainIdentifier] = @fldOperatorDomainIdentifier, [fldOperatorTimeoutMinutes] = @fldOperatorTimeoutMinutes, [OperatorPreviledge] = @OperatorPreviledge WHERE [fldOperatorCode] = @fldOperatorCode"
            
            ' Create the Command and Parameter objects.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the command is built. The enclosing Using
                ' disposes it even when an exception escapes.
                scConnection.Open()
                
                Using scCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Thirty seconds, the same limit used by every overload in this class. Past
                    ' it, ExecuteNonQuery throws and the error is wrapped below.
                    scCmd.CommandTimeout = 30
                    
                    ' SqlClient binds parameters by name, so the order in which they are added
                    ' does not need to match their order in the SQL text.
                    scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    scCmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = strfldOperatorName
                    ' Each optional string follows the same pattern. A Nothing reference becomes
                    ' DBNull.Value, because a parameter whose Value is Nothing would not be sent
                    ' as NULL.
                    If (strfldOperatorPassword Is Nothing) Then
                        scCmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = strfldOperatorPassword
                    End If
                    
                    ' A Boolean bound to SqlDbType.Bit is stored as 1 for True and 0 for False.
                    scCmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = blnfldOperatorMaster
                    
                    scCmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = blnfldOperatorActive
                    If (strfldOperatorDomainUser Is Nothing) Then
                        scCmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = strfldOperatorDomainUser
                    End If
                    
                    If (strfldOperatorMSAGraderCode Is Nothing) Then
                        scCmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = strfldOperatorMSAGraderCode
                    End If
                    
                    If (strfldOperatorDomainIdentifier Is Nothing) Then
                        scCmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = strfldOperatorDomainIdentifier
                    End If
                    
                    ' For Integer?, HasValue decides the case. When the value is present,
                    ' assigning it to Value boxes the underlying Integer, for example 15 rather
                    ' than a nullable wrapper.
                    If (Not intfldOperatorTimeoutMinutes.HasValue) Then
                        scCmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = intfldOperatorTimeoutMinutes
                    End If
                    
                    ' Guid? follows the same rule as the timeout. No value gives NULL, and a value
                    ' is sent as a uniqueidentifier.
                    If (Not guidOperatorPreviledge.HasValue) Then
                        scCmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = guidOperatorPreviledge
                    End If
                    
                    ' The returned row count is discarded. A code that matches no row updates zero
                    ' rows and the method still completes normally.
                    scCmd.ExecuteNonQuery()
                End Using
                
                ' Closes the connection on the success path. On an exception, only the Using
                ' disposal runs.
                scConnection.Close()
            End Using
            
        Catch threadAbort As System.Threading.ThreadAbortException
            ' Avoid catching ASP.NET Response.End()
            Throw
            
        Catch ex As Exception
            ' Every other exception is rethrown with the method and table named in the message and
            ' the original kept as InnerException. Callers therefore see ApplicationException, not
            ' SqlException. The ThreadAbortException catch has to stay above this one, because
            ' catches are tested in order.
            Throw New ApplicationException("clsDbOperator.Update: Error updating record in table ""Operator"": " & ex.Message, ex)
        End Try
    End Sub
    
    ''' <summary>
    ''' Row-based overload with its own connection. Each value is read from the clsDrOperator
    ''' indexer using the FieldName constants and passed through unchanged. Unlike the typed
    ''' overload there is no Nothing-to-DBNull mapping, so NULL columns must already hold
    ''' DBNull.Value in the row.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrOperator)
        Try
            Const strSQL As String = "UPDATE [Operator] SET [fldOperatorName] = @fldOperatorName, [fldOperatorPassword] = @fldOperatorPassword, [fldOperatorMaster] = @fldOperatorMaster, [fldOperatorActive] = @fldOperatorActive, [fldOperatorDomainUser] = @fldOperatorDomainUser, [fldOperatorMSAGraderCode] = @fldOperatorMSAGraderCode, [fldOperatorDomainIdentifier] = @fldOperatorDomainIdentifier, [fldOperatorTimeoutMinutes] = @fldOperatorTimeoutMinutes, [OperatorPreviledge] = @OperatorPreviledge WHERE [fldOperatorCode] = @fldOperatorCode"
            
            ' Create the Command and Parameter objects.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                
                Using scCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30
                    
                    ' The key is read from the row itself, so the code held in the row decides
                    ' which record is overwritten.
                    scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    scCmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorName)
                    ' A DBNull.Value held in the row passes straight through and clears the
                    ' column. Every other column is written in the same direct way.
                    scCmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorPassword)
                    scCmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorMaster)
                    scCmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorActive)
                    scCmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainUser)
                    scCmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorMSAGraderCode)
                    scCmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainIdentifier)
                    scCmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = drRow(FieldNamefldOperatorTimeoutMinutes)
                    scCmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOperatorPreviledge)
                    
                    ' As in the typed overload, zero affected rows raises no error.
                    scCmd.ExecuteNonQuery()
                End Using
                
                scConnection.Close()
            End Using
        Catch threadAbort As System.Threading.ThreadAbortException
            ' Avoid catching ASP.NET Response.End()
            Throw
            
        Catch ex As Exception
            ' Same wrapping as the other overloads, so callers can handle every Update failure
            ' with a single ApplicationException catch.
            Throw New ApplicationException("clsDbOperator.Update: Error updating record in table ""Operator"": " & ex.Message, ex)
        End Try
    End Sub
    
    Friend Shared Sub Update(ByVal shtfldOperatorCode As Short, ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        
        Dim workingList As New List(Of String)
        
        Try
            ' With an empty ParamArray the SET list is empty. The statement then fails at the
            ' server and surfaces as the wrapped ApplicationException.
            For Each param As SqlParameter In aspParams
                ' This check runs inside the Try, so its ApplicationException is caught below and
                ' wrapped again with the Update prefix. The original message survives in
                ' InnerException.
                If Not (param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                
                ' TrimStart removes every leading @ character to form the bracketed column name,
                ' and the untrimmed name stays as the placeholder. Parameter names must therefore
                ' match real column names exactly.
                workingList.Add("[" & param.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            
            ' The key column is fixed here and is bound separately below.
            strSQL = "UPDATE [Operator] SET " & String.Join(", ", workingList.ToArray()) & " WHERE [fldOperatorCode] = @fldOperatorCode"
            
            ' Create the Command and Parameter objects.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                
                Using scCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30
                    
                    ' The method adds the key parameter itself. A caller that also passes
                    ' @fldOperatorCode would put [fldOperatorCode] into the SET list and add a
                    ' second parameter with the same name.
                    scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    
                    ' The caller's own SqlParameter objects are attached, keeping their types,
                    ' sizes and values. A parameter object can belong to only one
                    ' SqlParameterCollection at a time, so each call should receive fresh
                    ' instances.
                    scCmd.Parameters.AddRange(aspParams)
                    
                    ' The connection is already open and the SQL text is complete by this point,
                    ' so this is the first contact with the table.
                    scCmd.ExecuteNonQuery()
                End Using
                
                scConnection.Close()
            End Using
        Catch threadAbort As System.Threading.ThreadAbortException
            ' Avoid catching ASP.NET Response.End()
            Throw
            
        Catch ex As Exception
            ' The error text is identical across overloads and does not say which columns were in
            ' the SET list.
            Throw New ApplicationException("clsDbOperator.Update: Error updating record in table ""Operator"": " & ex.Message, ex)
        End Try
    End Sub
    
    ''' <summary>
    ''' Typed-value overload on a caller-supplied connection, which must already be open. The
    ''' connection is neither opened nor closed here, so the caller owns its lifetime and can run
    ''' several statements on it. Null handling matches the first overload.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal shtfldOperatorCode As Short, ByVal strfldOperatorName As String, ByVal strfldOperatorPassword As String, ByVal blnfldOperatorMaster As Boolean, ByVal blnfldOperatorActive As Boolean, ByVal strfldOperatorDomainUser As String, ByVal strfldOperatorMSAGraderCode As String, ByVal strfldOperatorDomainIdentifier As String, ByVal intfldOperatorTimeoutMinutes As Integer?, _
            ByVal guidOperatorPreviledge As Guid?)
        
        Try
            Const strSQL As String = "UPDATE [Operator] SET [fldOperatorName] = @fldOperatorName, [fldOperatorPassword] = @fldOperatorPassword, [fldOperatorMaster] = @fldOperatorMaster, [fldOperatorActive] = @fldOperatorActive, [fldOperatorDomainUser] = @fldOperatorDomainUser, [fldOperatorMSAGraderCode] = @fldOperatorMSAGraderCode, [fldOperatorDomainIdentifier] = @fldOperatorDomainIdentifier, [fldOperatorTimeoutMinutes] = @fldOperatorTimeoutMinutes, [OperatorPreviledge] = @OperatorPreviledge WHERE [fldOperatorCode] = @fldOperatorCode"
            
            ' Create the Command and Parameter objects.
            Using scCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Without an owned connection, only the command is disposed here. The connection
                ' stays open after return.
                scCmd.CommandTimeout = 30
                
                ' The key and values are bound exactly as in the self-connecting typed overload.
                scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                scCmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = strfldOperatorName
                If (strfldOperatorPassword Is Nothing) Then
                    scCmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = strfldOperatorPassword
                End If
                
                scCmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = blnfldOperatorMaster
                
                scCmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = blnfldOperatorActive
                If (strfldOperatorDomainUser Is Nothing) Then
                    scCmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = strfldOperatorDomainUser
                End If
                
                If (strfldOperatorMSAGraderCode Is Nothing) Then
                    scCmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = strfldOperatorMSAGraderCode
                End If
                
                If (strfldOperatorDomainIdentifier Is Nothing) Then
                    scCmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = strfldOperatorDomainIdentifier
                End If
                
                If (Not intfldOperatorTimeoutMinutes.HasValue) Then
                    scCmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = intfldOperatorTimeoutMinutes
                End If
                
                If (Not guidOperatorPreviledge.HasValue) Then
                    scCmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = guidOperatorPreviledge
                End If
                
                ' If the caller passed a closed connection, this call throws
                ' InvalidOperationException, and it is wrapped like any other failure.
                scCmd.ExecuteNonQuery()
            End Using
            
        Catch threadAbort As System.Threading.ThreadAbortException
            ' Avoid catching ASP.NET Response.End()
            Throw
            
        Catch ex As Exception
            ' The caller's connection is left open even on failure. Cleanup stays with whoever
            ' opened it.
            Throw New ApplicationException("clsDbOperator.Update: Error updating record in table ""Operator"": " & ex.Message, ex)
        End Try
    End Sub
    
    ''' <summary>
    ''' Row-based overload on a caller-supplied open connection. Values go from the row to the
    ''' parameters unchanged, so DBNull.Value in the row becomes NULL in the table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrOperator)
        Try
            Const strSQL As String = "UPDATE [Operator] SET [fldOperatorName] = @fldOperatorName, [fldOperatorPassword] = @fldOperatorPassword, [fldOperatorMaster] = @fldOperatorMaster, [fldOperatorActive] = @fldOperatorActive, [fldOperatorDomainUser] = @fldOperatorDomainUser, [fldOperatorMSAGraderCode] = @fldOperatorMSAGraderCode, [fldOperatorDomainIdentifier] = @fldOperatorDomainIdentifier, [fldOperatorTimeoutMinutes] = @fldOperatorTimeoutMinutes, [OperatorPreviledge] = @OperatorPreviledge WHERE [fldOperatorCode] = @fldOperatorCode"
            
            ' Create the Command and Parameter objects.
            Using scCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                scCmd.CommandTimeout = 30
                
                ' The row's own code picks the target record, as in the self-connecting row
                ' overload.
                scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorName)
                scCmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorPassword)
                scCmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorMaster)
                scCmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorActive)
                scCmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainUser)
                scCmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorMSAGraderCode)
                scCmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainIdentifier)
                scCmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = drRow(FieldNamefldOperatorTimeoutMinutes)
                scCmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOperatorPreviledge)
                
                ' No Close follows, because the connection belongs to the caller.
                scCmd.ExecuteNonQuery()
            End Using
        Catch threadAbort As System.Threading.ThreadAbortException
            ' Avoid catching ASP.NET Response.End()
            Throw
            
        Catch ex As Exception
            ' Wrapped the same way, and the caller's connection is left as it was.
            Throw New ApplicationException("clsDbOperator.Update: Error updating record in table ""Operator"": " & ex.Message, ex)
        End Try
    End Sub
    
    ''' <summary>
    ''' Partial-update overload on a caller-supplied open connection. The SET list is built from the
    ''' parameter names in the same way as the self-connecting version, and an empty list fails the
    ''' same way.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal shtfldOperatorCode As Short, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        
        Dim workingList As New List(Of String)
        
        Try
            For Each param As SqlParameter In aspParams
                ' Rejecting names without @ also stops a name from being turned into a bare column
                ' with no matching placeholder.
                If Not (param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                
                ' For example, @fldOperatorTimeoutMinutes becomes "[fldOperatorTimeoutMinutes] =
                ' @fldOperatorTimeoutMinutes".
                workingList.Add("[" & param.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            
            strSQL = "UPDATE [Operator] SET " & String.Join(", ", workingList.ToArray()) & " WHERE [fldOperatorCode] = @fldOperatorCode"
            
            ' Create the Command and Parameter objects.
            Using scCmd As New SqlClient.SqlCommand(strSQL, scConnection)
                scCmd.CommandTimeout = 30
                
                ' The key is bound by the method, so callers pass only the columns to change.
                scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                
                ' The same one-collection rule for SqlParameter objects applies here.
                scCmd.Parameters.AddRange(aspParams)
                
                scCmd.ExecuteNonQuery()
            End Using
        Catch threadAbort As System.Threading.ThreadAbortException
            ' Avoid catching ASP.NET Response.End()
            Throw
            
        Catch ex As Exception
            ' The message matches the self-connecting overload, so the two cannot be told apart
            ' from the text alone.
            Throw New ApplicationException("clsDbOperator.Update: Error updating record in table ""Operator"": " & ex.Message, ex)
        End Try
    End Sub
    
    ''' <summary>
    ''' Typed-value overload that enlists in the caller's transaction. The transaction must belong
    ''' to scConnection, and SqlClient requires it to be set on any command run on a connection that
    ''' has a pending local transaction. Nothing is committed or rolled back here.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal shtfldOperatorCode As Short, ByVal strfldOperatorName As String, ByVal strfldOperatorPassword As String, ByVal blnfldOperatorMaster As Boolean, ByVal blnfldOperatorActive As Boolean, ByVal strfldOperatorDomainUser As String, ByVal strfldOperatorMSAGraderCode As String, ByVal strfldOperatorDomainIdentifier As String, ByVal intfldOperatorTimeoutMinutes As Integer?, _
            ByVal guidOperatorPreviledge As Guid?)
        
        Try
            Const strSQL As String = "UPDATE [Operator] SET [fldOperatorName] = @fldOperatorName, [fldOperatorPassword] = @fldOperatorPassword, [fldOperatorMaster] = @fldOperatorMaster, [fldOperatorActive] = @fldOperatorActive, [fldOperatorDomainUser] = @fldOperatorDomainUser, [fldOperatorMSAGraderCode] = @fldOperatorMSAGraderCode, [fldOperatorDomainIdentifier] = @fldOperatorDomainIdentifier, [fldOperatorTimeoutMinutes] = @fldOperatorTimeoutMinutes, [OperatorPreviledge] = @OperatorPreviledge WHERE [fldOperatorCode] = @fldOperatorCode"
            
            ' Create the Command and Parameter objects.
            Using scCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' A timeout inside a transaction leaves the transaction open. The caller has to
                ' decide whether to roll back after catching the wrapped error.
                scCmd.CommandTimeout = 30
                
                ' The key and values are bound exactly as in the other typed overloads.
                scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                scCmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = strfldOperatorName
                If (strfldOperatorPassword Is Nothing) Then
                    scCmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = strfldOperatorPassword
                End If
                
                scCmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = blnfldOperatorMaster
                
                scCmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = blnfldOperatorActive
                If (strfldOperatorDomainUser Is Nothing) Then
                    scCmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = strfldOperatorDomainUser
                End If
                
                If (strfldOperatorMSAGraderCode Is Nothing) Then
                    scCmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = strfldOperatorMSAGraderCode
                End If
                
                If (strfldOperatorDomainIdentifier Is Nothing) Then
                    scCmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = strfldOperatorDomainIdentifier
                End If
                
                If (Not intfldOperatorTimeoutMinutes.HasValue) Then
                    scCmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = intfldOperatorTimeoutMinutes
                End If
                
                If (Not guidOperatorPreviledge.HasValue) Then
                    scCmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = guidOperatorPreviledge
                End If
                
                ' The change becomes visible to other sessions only after the caller commits the
                ' transaction.
                scCmd.ExecuteNonQuery()
            End Using
            
        Catch threadAbort As System.Threading.ThreadAbortException
            ' Avoid catching ASP.NET Response.End()
            Throw
            
        Catch ex As Exception
            ' The caller still holds the transaction after this exception and should roll it back
            ' or otherwise end it.
            Throw New ApplicationException("clsDbOperator.Update: Error updating record in table ""Operator"": " & ex.Message, ex)
        End Try
    End Sub
    
    ''' <summary>
    ''' Row-based overload that enlists in the caller's transaction. The row values pass through
    ''' unchanged, and commit or rollback is left to the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrOperator)
        Try
            Const strSQL As String = "UPDATE [Operator] SET [fldOperatorName] = @fldOperatorName, [fldOperatorPassword] = @fldOperatorPassword, [fldOperatorMaster] = @fldOperatorMaster, [fldOperatorActive] = @fldOperatorActive, [fldOperatorDomainUser] = @fldOperatorDomainUser, [fldOperatorMSAGraderCode] = @fldOperatorMSAGraderCode, [fldOperatorDomainIdentifier] = @fldOperatorDomainIdentifier, [fldOperatorTimeoutMinutes] = @fldOperatorTimeoutMinutes, [OperatorPreviledge] = @OperatorPreviledge WHERE [fldOperatorCode] = @fldOperatorCode"
            
            ' Create the Command and Parameter objects.
            Using scCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                
                ' The row's code picks the target record within the transaction.
                scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorName)
                scCmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorPassword)
                scCmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorMaster)
                scCmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorActive)
                scCmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainUser)
                scCmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorMSAGraderCode)
                scCmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainIdentifier)
                scCmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = drRow(FieldNamefldOperatorTimeoutMinutes)
                scCmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOperatorPreviledge)
                
                ' A zero-row result does not fail the transaction, because the count is ignored.
                scCmd.ExecuteNonQuery()
            End Using
        Catch threadAbort As System.Threading.ThreadAbortException
            ' Avoid catching ASP.NET Response.End()
            Throw
            
        Catch ex As Exception
            ' Wrapped as everywhere else. The transaction and connection stay with the caller for
            ' rollback and cleanup.
            Throw New ApplicationException("clsDbOperator.Update: Error updating record in table ""Operator"": " & ex.Message, ex)
        End Try
    End Sub
    
    
End Class
