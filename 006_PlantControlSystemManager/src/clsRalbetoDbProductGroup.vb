' Writes rows of the SQL Server [ProductGroup] table with parameterized INSERT and UPDATE
' commands. Each routine either opens and disposes its own connection from
' modGlobals.Connection.RalbetoConnectionString or runs on a connection the caller has already
' opened, and the insert routines also come in a form that joins a caller's SqlTransaction. Values
' arrive as typed arguments or are read from a clsRalbetoDrProductGroup row through the field-name
' constants. Auto-key inserts let the server assign ProductGroupID and fetch it with SELECT
' @@Identity on the same connection, then return it or store it back in the row, while the
' manual-key forms write a given ID. Every failure except ThreadAbortException is rethrown as an
' ApplicationException whose message starts with the class name and a method name.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductGroup

    ''' <summary>The name of the [ProductGroupID] field in the [ProductGroup] table, [int], Not Null, Primary Key</summary>
    Public Const FieldNameProductGroupID As String = "ProductGroupID"
    ''' <summary>The <see cref="SqlDbType">type</see> of the database [ProductGroupID] field in the [ProductGroup] table, [int], Not Null, Primary Key</summary>
    Public Const FieldTypeProductGroupID As SqlDbType = SqlDbType.Int

    ''' <summary>The name of the [ProductGroupDescription] field in the [ProductGroup] table, [varchar](60), Not Null</summary>
    Public Const FieldNameProductGroupDescription As String = "ProductGroupDescription"
    ''' <summary>The <see cref="SqlDbType">type</see> of the database [ProductGroupDescription] field in the [ProductGroup] table, [varchar](60), Not Null</summary>
    Public Const FieldTypeProductGroupDescription As SqlDbType = SqlDbType.VarChar

    ''' <summary>The name of the [ProductGroupActive] field in the [ProductGroup] table, [bit], Not Null</summary>
    Public Const FieldNameProductGroupActive As String = "ProductGroupActive"
    ''' <summary>The <see cref="SqlDbType">type</see> of the database [ProductGroupActive] field in the [ProductGroup] table, [bit], Not Null</summary>
    Public Const FieldTypeProductGroupActive As SqlDbType = SqlDbType.Bit

    Friend Shared Function Insert(ByVal strProductGroupDescription As String, ByVal blnProductGroupActive As Boolean) As Integer
        ' Stays 0 until the identity read succeeds; any failure leaves through the Catch, so 0 is
        ' never returned after an error.
        Dim intNewID As Integer
        Try
            Dim strSql As String = "INSERT INTO [ProductGroup] ([ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupDescription, @ProductGroupActive)"
            ' Using disposes the connection even when a command throws, so the explicit Close
            ' below only matters on the success path.
            Using scLocal As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scLocal.Open()
                Using cmdInsert As New SqlCommand(strSql, scLocal)
                    ' Each command waits at most 15 seconds before ADO.NET raises a timeout, which
                    ' then lands in the generic Catch and is wrapped.
                    cmdInsert.CommandTimeout = 15
                    cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = strProductGroupDescription
                    cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = blnProductGroupActive
                    cmdInsert.ExecuteNonQuery()
                End Using
                ' @@Identity is the last identity value produced in this session, so this read
                ' must stay inside the same connection block as the INSERT; on a new connection it
                ' would not see this insert.
                Using cmdIdentity As New SqlCommand("SELECT @@Identity", scLocal)
                    cmdIdentity.CommandTimeout = 15
                    ' ExecuteScalar hands back an object (a numeric value for @@Identity), and
                    ' CInt narrows it to Integer. A DBNull result makes CInt throw, and that error
                    ' is wrapped like any other.
                    intNewID = CInt(cmdIdentity.ExecuteScalar())
                End Using
                scLocal.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so it is not hidden inside the
            ' ApplicationException built below.
            Throw
        Catch ex As Exception
            ' Any other failure, including timeouts and constraint violations, is rethrown with
            ' the method and table in the message and the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductGroup.Insert: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
        Return intNewID
    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen ProductGroupID on its own connection. IDENTITY_INSERT is
    ''' switched on only around the one INSERT so that an explicit value may go into the identity
    ''' column. A duplicate ID fails with the server's key error, wrapped below.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intProductGroupID As Integer, ByVal strProductGroupDescription As String, ByVal blnProductGroupActive As Boolean)
        Try
            ' All three statements go in one batch on one command, so the ON and OFF apply to the
            ' same session as the INSERT.
            Dim strSql As String = "SET IDENTITY_INSERT [ProductGroup] ON; INSERT INTO [ProductGroup] ([ProductGroupID], [ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupID, @ProductGroupDescription, @ProductGroupActive); SET IDENTITY_INSERT [ProductGroup] OFF"
            Using scLocal As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scLocal.Open()
                Using cmdInsert As New SqlCommand(strSql, scLocal)
                    cmdInsert.CommandTimeout = 15
                    cmdInsert.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                    cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = strProductGroupDescription
                    cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = blnProductGroupActive
                    cmdInsert.ExecuteNonQuery()
                End Using
                scLocal.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Insert: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the first Insert, but reads Description and Active from the row through the
    ''' field-name constants. It writes the server-assigned ID back into the row's ProductGroupID
    ''' column instead of returning it; whatever ID the row held before is not sent.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbProductGroup.clsRalbetoDrProductGroup)
        Try
            Dim strSql As String = "INSERT INTO [ProductGroup] ([ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupDescription, @ProductGroupActive)"
            Using scLocal As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scLocal.Open()
                Using cmdInsert As New SqlCommand(strSql, scLocal)
                    cmdInsert.CommandTimeout = 15
                    ' Row values are passed as objects; the declared SqlDbType decides how ADO.NET
                    ' sends them.
                    cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductGroupDescription)
                    cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = drRow(FieldNameProductGroupActive)
                    cmdInsert.ExecuteNonQuery()
                End Using
                Using cmdIdentity As New SqlCommand("SELECT @@Identity", scLocal)
                    cmdIdentity.CommandTimeout = 15
                    ' The raw scalar object is stored as is, so any conversion into the row's ID
                    ' column is left to the row's indexer.
                    drRow(FieldNameProductGroupID) = cmdIdentity.ExecuteScalar()
                End Using
                scLocal.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.InsertAutoKeys: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based counterpart of the explicit-ID Insert: the row's own ProductGroupID is written
    ''' under the same IDENTITY_INSERT ON/OFF batch. Its error message carries the prefix
    ''' clsRalbetoDbProductGroup.Insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbProductGroup.clsRalbetoDrProductGroup)
        Try
            Dim strSql As String = "SET IDENTITY_INSERT [ProductGroup] ON; INSERT INTO [ProductGroup] ([ProductGroupID], [ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupID, @ProductGroupDescription, @ProductGroupActive); SET IDENTITY_INSERT [ProductGroup] OFF"
            Using scLocal As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scLocal.Open()
                Using cmdInsert As New SqlCommand(strSql, scLocal)
                    cmdInsert.CommandTimeout = 15
                    cmdInsert.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(FieldNameProductGroupID)
                    cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductGroupDescription)
                    cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = drRow(FieldNameProductGroupActive)
                    cmdInsert.ExecuteNonQuery()
                End Using
                scLocal.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Insert: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller's-connection form of the auto-key Insert. The connection must already be open and is
    ''' neither opened nor closed here, so its lifetime stays with the caller. On a connection with
    ''' a pending local transaction these commands fail, because they are created without one; the
    ''' SqlTransaction overloads cover that case.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strProductGroupDescription As String, ByVal blnProductGroupActive As Boolean) As Integer
        Dim intNewID As Integer
        Try
            Dim strSql As String = "INSERT INTO [ProductGroup] ([ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupDescription, @ProductGroupActive)"
            Using cmdInsert As New SqlCommand(strSql, scConnection)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = strProductGroupDescription
                cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = blnProductGroupActive
                cmdInsert.ExecuteNonQuery()
            End Using
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                cmdIdentity.CommandTimeout = 15
                ' Same narrowing as in the own-connection form; a DBNull result throws and is
                ' wrapped.
                intNewID = CInt(cmdIdentity.ExecuteScalar())
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Insert: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
        Return intNewID
    End Function

    ''' <summary>
    ''' Explicit-ID insert on the caller's connection. Unlike the own-connection form, this
    ''' statement does not switch IDENTITY_INSERT. Writing into the identity column therefore
    ''' succeeds only if the caller's session already has IDENTITY_INSERT on for [ProductGroup].
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intProductGroupID As Integer, ByVal strProductGroupDescription As String, ByVal blnProductGroupActive As Boolean)
        Try
            Dim strSql As String = "INSERT INTO [ProductGroup] ([ProductGroupID], [ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupID, @ProductGroupDescription, @ProductGroupActive)"
            Using cmdInsert As New SqlCommand(strSql, scConnection)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = strProductGroupDescription
                cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = blnProductGroupActive
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Insert: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection. The new ID is written back into
    ''' the row, and the connection stays open afterwards.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbProductGroup.clsRalbetoDrProductGroup)
        Try
            Dim strSql As String = "INSERT INTO [ProductGroup] ([ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupDescription, @ProductGroupActive)"
            Using cmdInsert As New SqlCommand(strSql, scConnection)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductGroupDescription)
                cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = drRow(FieldNameProductGroupActive)
                cmdInsert.ExecuteNonQuery()
            End Using
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                cmdIdentity.CommandTimeout = 15
                drRow(FieldNameProductGroupID) = cmdIdentity.ExecuteScalar()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.InsertAutoKeys: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based explicit-ID insert on the caller's connection. Like the typed form above, it
    ''' issues no IDENTITY_INSERT switch and depends on the caller's session state. Its error prefix
    ''' reads Insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbProductGroup.clsRalbetoDrProductGroup)
        Try
            Dim strSql As String = "INSERT INTO [ProductGroup] ([ProductGroupID], [ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupID, @ProductGroupDescription, @ProductGroupActive)"
            Using cmdInsert As New SqlCommand(strSql, scConnection)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(FieldNameProductGroupID)
                cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductGroupDescription)
                cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = drRow(FieldNameProductGroupActive)
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Insert: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-key insert enlisted in the caller's transaction. Both commands get stTransaction, which
    ''' ADO.NET requires for commands on a connection with a pending local transaction. The row
    ''' stays uncommitted until the caller commits. If the caller rolls back, the row disappears,
    ''' but SQL Server does not hand out the consumed identity value again.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strProductGroupDescription As String, ByVal blnProductGroupActive As Boolean) As Integer
        Dim intNewID As Integer
        Try
            Dim strSql As String = "INSERT INTO [ProductGroup] ([ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupDescription, @ProductGroupActive)"
            Using cmdInsert As New SqlCommand(strSql, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = strProductGroupDescription
                cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = blnProductGroupActive
                cmdInsert.ExecuteNonQuery()
            End Using
            ' The identity read runs in the same transaction and session, so it sees the
            ' still-uncommitted insert.
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdIdentity.CommandTimeout = 15
                intNewID = CInt(cmdIdentity.ExecuteScalar())
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Insert: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
        Return intNewID
    End Function

    ''' <summary>
    ''' Explicit-ID insert inside the caller's transaction. As with the other caller-connection
    ''' forms, no IDENTITY_INSERT switch is issued here.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProductGroupID As Integer, ByVal strProductGroupDescription As String, ByVal blnProductGroupActive As Boolean)
        Try
            Dim strSql As String = "INSERT INTO [ProductGroup] ([ProductGroupID], [ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupID, @ProductGroupDescription, @ProductGroupActive)"
            Using cmdInsert As New SqlCommand(strSql, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = strProductGroupDescription
                cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = blnProductGroupActive
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Insert: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert in the caller's transaction. The ID written into the row points at
    ''' a row that persists only if the caller later commits.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDbProductGroup.clsRalbetoDrProductGroup)
        Try
            Dim strSql As String = "INSERT INTO [ProductGroup] ([ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupDescription, @ProductGroupActive)"
            Using cmdInsert As New SqlCommand(strSql, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductGroupDescription)
                cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = drRow(FieldNameProductGroupActive)
                cmdInsert.ExecuteNonQuery()
            End Using
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdIdentity.CommandTimeout = 15
                drRow(FieldNameProductGroupID) = cmdIdentity.ExecuteScalar()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.InsertAutoKeys: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based explicit-ID insert in the caller's transaction, without an IDENTITY_INSERT switch.
    ''' Its error prefix also reads Insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDbProductGroup.clsRalbetoDrProductGroup)
        Try
            Dim strSql As String = "INSERT INTO [ProductGroup] ([ProductGroupID], [ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupID, @ProductGroupDescription, @ProductGroupActive)"
            Using cmdInsert As New SqlCommand(strSql, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(FieldNameProductGroupID)
                cmdInsert.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductGroupDescription)
                cmdInsert.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = drRow(FieldNameProductGroupActive)
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Insert: Error inserting record to table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites Description and Active of the row whose ProductGroupID matches, on its own
    ''' connection. The affected-row count from ExecuteNonQuery is discarded, so an ID that matches
    ''' nothing updates zero rows and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal intProductGroupID As Integer, ByVal strProductGroupDescription As String, ByVal blnProductGroupActive As Boolean)
        Try
            Dim strSql As String = "UPDATE [ProductGroup] SET [ProductGroupDescription] = @ProductGroupDescription, [ProductGroupActive] = @ProductGroupActive WHERE [ProductGroupID] = @ProductGroupID"
            Using scLocal As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scLocal.Open()
                Using cmdUpdate As New SqlCommand(strSql, scLocal)
                    cmdUpdate.CommandTimeout = 15
                    cmdUpdate.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                    cmdUpdate.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = strProductGroupDescription
                    cmdUpdate.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = blnProductGroupActive
                    cmdUpdate.ExecuteNonQuery()
                End Using
                scLocal.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Update: Error updating record in table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same update with all three values read from the row. The row's ProductGroupID only selects
    ''' the target and is never changed.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDbProductGroup.clsRalbetoDrProductGroup)
        Try
            Dim strSql As String = "UPDATE [ProductGroup] SET [ProductGroupDescription] = @ProductGroupDescription, [ProductGroupActive] = @ProductGroupActive WHERE [ProductGroupID] = @ProductGroupID"
            Using scLocal As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scLocal.Open()
                Using cmdUpdate As New SqlCommand(strSql, scLocal)
                    cmdUpdate.CommandTimeout = 15
                    cmdUpdate.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(FieldNameProductGroupID)
                    cmdUpdate.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductGroupDescription)
                    cmdUpdate.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = drRow(FieldNameProductGroupActive)
                    cmdUpdate.ExecuteNonQuery()
                End Using
                scLocal.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Update: Error updating record in table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal intProductGroupID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSql As String
        ' Collects one "[Column] = @Column" fragment per parameter, in argument order.
        Dim lstSetClauses As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' This separate check gives a clearer message than the regex below, which would
                ' also reject a missing "@".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only "@" followed by word characters (letters, digits, underscore) passes,
                ' because the name is pasted into the SQL text as a column identifier. Errors
                ' thrown here are caught by the generic Catch and wrapped again, so the final
                ' message carries both texts.
                If Not System.Text.RegularExpressions.Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading "@", but the regex has already limited the name
                ' to exactly one.
                lstSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Two parameters @ProductGroupDescription and @ProductGroupActive give "UPDATE
            ' [ProductGroup] SET [ProductGroupDescription] = @ProductGroupDescription,
            ' [ProductGroupActive] = @ProductGroupActive WHERE [ProductGroupID] =
            ' @ProductGroupID". With no parameters the SET list is empty, the server rejects the
            ' statement, and the caller sees the wrapped ApplicationException.
            strSql = "UPDATE [ProductGroup] SET " & String.Join(", ", lstSetClauses.ToArray()) & " WHERE [ProductGroupID] = @ProductGroupID"
            Using scLocal As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scLocal.Open()
                Using cmdUpdate As New SqlCommand(strSql, scLocal)
                    cmdUpdate.CommandTimeout = 15
                    cmdUpdate.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                    ' The caller's own SqlParameter objects are added. ADO.NET lets a parameter
                    ' belong to only one collection, so passing objects already attached to
                    ' another command makes AddRange throw.
                    cmdUpdate.Parameters.AddRange(aspParams)
                    cmdUpdate.ExecuteNonQuery()
                End Using
                scLocal.Close()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Update: Error updating record in table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Typed update on the caller's open connection, outside any transaction. The connection is
    ''' left open for the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intProductGroupID As Integer, ByVal strProductGroupDescription As String, ByVal blnProductGroupActive As Boolean)
        Try
            Dim strSql As String = "UPDATE [ProductGroup] SET [ProductGroupDescription] = @ProductGroupDescription, [ProductGroupActive] = @ProductGroupActive WHERE [ProductGroupID] = @ProductGroupID"
            Using cmdUpdate As New SqlCommand(strSql, scConnection)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                cmdUpdate.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = strProductGroupDescription
                cmdUpdate.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = blnProductGroupActive
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Update: Error updating record in table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update on the caller's open connection. Like the other caller-connection forms it
    ''' takes no transaction, so it cannot run on a connection with a pending local transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbProductGroup.clsRalbetoDrProductGroup)
        Try
            Dim strSql As String = "UPDATE [ProductGroup] SET [ProductGroupDescription] = @ProductGroupDescription, [ProductGroupActive] = @ProductGroupActive WHERE [ProductGroupID] = @ProductGroupID"
            Using cmdUpdate As New SqlCommand(strSql, scConnection)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(FieldNameProductGroupID)
                cmdUpdate.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductGroupDescription)
                cmdUpdate.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = drRow(FieldNameProductGroupActive)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Update: Error updating record in table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Sub
End Class
