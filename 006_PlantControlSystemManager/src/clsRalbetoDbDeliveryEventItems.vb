' Reads and writes rows of the DeliveryEventItems table through parameterised INSERT and UPDATE
' statements, each offered in three connection modes. Overloads without a connection argument open
' their own SqlConnection from Connection.RalbetoConnectionString and close it before returning.
' Overloads taking a SqlConnection run on the caller's open connection and leave it open, and
' those also taking a SqlTransaction enlist every command in it. Inserts either let the server
' assign DeliveryEventItemID and read it back with SELECT @@Identity on the same connection, or
' write a key the caller supplies. Values arrive as separate arguments or from a
' clsRalbetoDrDeliveryEventItems row indexed by the field-name constants, and failures other than
' a thread abort are rethrown as ApplicationException with the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEventItems
#Region " Field Name Constants "

    ' Constants for field names and types for table "DeliveryEventItems"
    Public Const FieldNameDeliveryEventItemID As String = "DeliveryEventItemID"
    ''' <summary>
    ''' The drRow overloads use these name constants to index clsRalbetoDrDeliveryEventItems rows. Each
    ''' type constant has the same SqlDbType as that column's parameter below, so changing one means
    ''' changing the other.
    ''' </summary>
    Public Const FieldTypeDeliveryEventItemID As SqlDbType = SqlDbType.Int
    ''' <summary>
    ''' Every Insert and Update below writes both non-key columns, so adding a column here also
    ''' means adding it to each SQL string and parameter list.
    ''' </summary>
    Public Const FieldNameDeliveryEventID As String = "DeliveryEventID"
    Public Const FieldTypeDeliveryEventID As SqlDbType = SqlDbType.Int
    Public Const FieldNameItemIdentifier As String = "ItemIdentifier"
    ''' <summary>
    ''' The VarChar parameters below are created without a Size, so SqlClient sizes each one from
    ''' the string passed in.
    ''' </summary>
    Public Const FieldTypeItemIdentifier As SqlDbType = SqlDbType.VarChar


#End Region
#Region " Insert Methods "

    ''' <summary>
    ''' Inserts one row with a server-assigned key on a connection private to this call, and returns
    ''' that key. Example: if the server assigns 57, the second command reads 57 back and the
    ''' function returns 57.
    ''' </summary>
    Friend Shared Function Insert(ByVal intDeliveryEventID As Integer, ByVal strItemIdentifier As String) As Integer

        Try
            ' The key column is left out of the column list so the identity column supplies it;
            ' the leading empty string only starts the concatenation.
            Dim strSql As String = "" & _
                "INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier)"

            ' The connection is local to this call, so no caller transaction can include this
            ' insert; Using disposes it even when a command throws.
            Using scCommon As New SqlConnection(Connection.RalbetoConnectionString)
                scCommon.Open()

                Using scmdCommand As New SqlCommand(strSql, scCommon)

                    ' The timeout is in seconds. A statement still running after 15 seconds raises
                    ' an exception, which the Catch below wraps.
                    scmdCommand.CommandTimeout = 15

                    ' Typed parameters keep the values out of the SQL text; each name must match
                    ' its placeholder in strSql exactly.
                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = intDeliveryEventID
                    scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = strItemIdentifier

                    scmdCommand.ExecuteNonQuery()
                End Using

                ' @@Identity is the last identity value created in this session, so this must run
                ' on the same open connection right after the INSERT; on a fresh connection there
                ' would be no insert for it to report.
                Using scmdCommand As New SqlCommand("SELECT @@Identity", scCommon)

                    scmdCommand.CommandTimeout = 15

                    ' ExecuteScalar returns the value as an Object holding a numeric type, and
                    ' CInt converts it. If it comes back as DBNull, the conversion throws and the
                    ' caller gets the wrapped ApplicationException instead of a key.
                    Insert = CInt(scmdCommand.ExecuteScalar)

                End Using

                ' Closes the connection explicitly before End Using; disposal would close it as
                ' well.
                scCommon.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown untouched so it keeps its type and is not hidden
            ' inside the wrapping below.
            Throw
        Catch ex As Exception
            ' Any other failure (connecting, timeout, constraint, conversion) becomes an
            ' ApplicationException whose message names the method and table and whose
            ' InnerException is the original. Callers that catch SqlException therefore have to
            ' look at InnerException.
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Insert: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen DeliveryEventItemID on a private connection; nothing is
    ''' returned because the key is already known.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intDeliveryEventItemID As Integer, ByVal intDeliveryEventID As Integer, ByVal strItemIdentifier As String)

        Try
            ' IDENTITY_INSERT is switched on and off within one batch on the same connection, so
            ' the explicit key is accepted for this single INSERT. A session can have it ON for
            ' only one table at a time. A key that already exists makes the server reject the
            ' INSERT.
            Dim strSql As String = "" & _
                "SET IDENTITY_INSERT [DeliveryEventItems] ON; INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventItemID], " & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventItemID, " & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier); SET IDENTITY_INSERT [DeliveryEventItems] OFF"

            Using scCommon As New SqlConnection(Connection.RalbetoConnectionString)
                scCommon.Open()

                Using scmdCommand As New SqlCommand(strSql, scCommon)

                    scmdCommand.CommandTimeout = 15

                    ' SqlClient matches parameters by name, so their order in the collection does
                    ' not have to follow the column list.
                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = intDeliveryEventItemID
                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = intDeliveryEventID
                    scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = strItemIdentifier

                    scmdCommand.ExecuteNonQuery()
                End Using

                scCommon.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Insert: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the first Insert function, but reads the two values from drRow and writes the new
    ''' key back into drRow's DeliveryEventItemID field instead of returning it. The caller's row
    ''' object therefore carries the key afterwards.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrDeliveryEventItems)

        Try
            Dim strSql As String = "" & _
                "INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier)"

            Using scCommon As New SqlConnection(Connection.RalbetoConnectionString)
                scCommon.Open()

                Using scmdCommand As New SqlCommand(strSql, scCommon)

                    scmdCommand.CommandTimeout = 15

                    ' drRow is indexed by the field-name constants and each value is passed
                    ' through as stored, so a DBNull in the row is sent as SQL NULL.
                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventID)
                    scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = drRow(FieldNameItemIdentifier)

                    scmdCommand.ExecuteNonQuery()
                End Using

                Using scmdCommand As New SqlCommand("SELECT @@Identity", scCommon)

                    scmdCommand.CommandTimeout = 15

                    ' The scalar is stored as returned, without the CInt conversion the Insert
                    ' functions apply, so the field receives whatever numeric object the server
                    ' sent.
                    drRow(FieldNameDeliveryEventItemID) = scmdCommand.ExecuteScalar

                End Using

                scCommon.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.InsertAutoKeys: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes drRow's own DeliveryEventItemID as the key, so the row must already hold a key value
    ''' that is not yet in the table.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrDeliveryEventItems)

        Try
            Dim strSql As String = "" & _
                "SET IDENTITY_INSERT [DeliveryEventItems] ON; INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventItemID], " & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventItemID, " & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier); SET IDENTITY_INSERT [DeliveryEventItems] OFF"

            Using scCommon As New SqlConnection(Connection.RalbetoConnectionString)
                scCommon.Open()

                Using scmdCommand As New SqlCommand(strSql, scCommon)

                    scmdCommand.CommandTimeout = 15

                    ' Unlike InsertAutoKeys, the key is read from drRow and nothing is written
                    ' back to it.
                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventItemID)
                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventID)
                    scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = drRow(FieldNameItemIdentifier)

                    scmdCommand.ExecuteNonQuery()
                End Using


                scCommon.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Insert: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' From here on the overloads run on scConnection, which the caller must have opened; the
    ''' method neither opens, closes nor disposes it, so several calls can share one connection.
    ''' These commands carry no transaction, so when scConnection has a pending local transaction
    ''' SqlClient refuses to run them, and the overloads taking stTransaction are the ones to use.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal intDeliveryEventID As Integer, ByVal strItemIdentifier As String) As Integer

        Try
            Dim strSql As String = "" & _
                "INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier)"

            Using scmdCommand As New SqlCommand(strSql, scConnection)

                scmdCommand.CommandTimeout = 15

                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = intDeliveryEventID
                scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = strItemIdentifier

                scmdCommand.ExecuteNonQuery()
            End Using

            ' Must share scConnection with the INSERT above, because @@Identity is scoped to the
            ' session.
            Using scmdCommand As New SqlCommand("SELECT @@Identity", scConnection)

                scmdCommand.CommandTimeout = 15

                ' Same conversion as in the connection-opening Insert; a DBNull here also ends in
                ' the wrapped exception.
                Insert = CInt(scmdCommand.ExecuteScalar)

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Insert: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen key on the caller's connection. The SQL has no
    ''' IDENTITY_INSERT statements, so if DeliveryEventItemID is an identity column, the explicit
    ''' value is accepted only when the caller has set IDENTITY_INSERT ON for this table on
    ''' scConnection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intDeliveryEventItemID As Integer, ByVal intDeliveryEventID As Integer, ByVal strItemIdentifier As String)

        Try
            Dim strSql As String = "" & _
                "INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventItemID], " & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventItemID, " & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier)"

            Using scmdCommand As New SqlCommand(strSql, scConnection)

                scmdCommand.CommandTimeout = 15

                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = intDeliveryEventItemID
                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = intDeliveryEventID
                scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = strItemIdentifier

                scmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Insert: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrDeliveryEventItems)

        Try
            Dim strSql As String = "" & _
                "INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier)"

            Using scmdCommand As New SqlCommand(strSql, scConnection)

                scmdCommand.CommandTimeout = 15

                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventID)
                scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = drRow(FieldNameItemIdentifier)

                scmdCommand.ExecuteNonQuery()
            End Using

            Using scmdCommand As New SqlCommand("SELECT @@Identity", scConnection)

                scmdCommand.CommandTimeout = 15

                drRow(FieldNameDeliveryEventItemID) = scmdCommand.ExecuteScalar

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.InsertAutoKeys: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The same IDENTITY_INSERT precondition as the caller-keyed Insert on a shared connection
    ''' applies here; the key comes from drRow.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrDeliveryEventItems)

        Try
            Dim strSql As String = "" & _
                "INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventItemID], " & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventItemID, " & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier)"

            Using scmdCommand As New SqlCommand(strSql, scConnection)

                scmdCommand.CommandTimeout = 15

                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventItemID)
                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventID)
                scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = drRow(FieldNameItemIdentifier)

                scmdCommand.ExecuteNonQuery()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Insert: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The transaction overloads pass stTransaction to every SqlCommand, which SqlClient requires
    ''' when scConnection has a pending local transaction. The rows become permanent only when the
    ''' caller commits. A rollback also discards the row whose key this function has already
    ''' returned.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryEventID As Integer, ByVal strItemIdentifier As String) As Integer

        Try
            Dim strSql As String = "" & _
                "INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier)"

            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmdCommand.CommandTimeout = 15

                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = intDeliveryEventID
                scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = strItemIdentifier

                scmdCommand.ExecuteNonQuery()
            End Using

            ' The identity read is enlisted in the same transaction, so it sees the uncommitted
            ' insert on this session.
            Using scmdCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                scmdCommand.CommandTimeout = 15

                Insert = CInt(scmdCommand.ExecuteScalar)

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Insert: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Caller-keyed insert inside the caller's transaction, with the same IDENTITY_INSERT
    ''' precondition. This method does not roll back stTransaction when the INSERT fails; that
    ''' decision is left to the caller.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryEventItemID As Integer, ByVal intDeliveryEventID As Integer, ByVal strItemIdentifier As String)

        Try
            Dim strSql As String = "" & _
                "INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventItemID], " & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventItemID, " & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier)"

            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmdCommand.CommandTimeout = 15

                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = intDeliveryEventItemID
                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = intDeliveryEventID
                scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = strItemIdentifier

                scmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Insert: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional InsertAutoKeys. drRow receives the new key at once, so after a rollback the
    ''' row still holds a key that no longer exists in the table.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrDeliveryEventItems)

        Try
            Dim strSql As String = "" & _
                "INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier)"

            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmdCommand.CommandTimeout = 15

                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventID)
                scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = drRow(FieldNameItemIdentifier)

                scmdCommand.ExecuteNonQuery()
            End Using

            Using scmdCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                scmdCommand.CommandTimeout = 15

                drRow(FieldNameDeliveryEventItemID) = scmdCommand.ExecuteScalar

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.InsertAutoKeys: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional InsertManualKeys with the same key precondition; drRow is only read, never
    ''' changed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrDeliveryEventItems)

        Try
            Dim strSql As String = "" & _
                "INSERT INTO [DeliveryEventItems] (" & _
                "[DeliveryEventItemID], " & _
                "[DeliveryEventID], " & _
                "[ItemIdentifier]) " & _
                "VALUES (" & _
                "@DeliveryEventItemID, " & _
                "@DeliveryEventID, " & _
                "@ItemIdentifier)"

            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmdCommand.CommandTimeout = 15

                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventItemID)
                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventID)
                scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = drRow(FieldNameItemIdentifier)

                scmdCommand.ExecuteNonQuery()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Insert: Error inserting record to table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

#End Region
#Region " Update Methods"

    ''' <summary>
    ''' Overwrites both non-key columns of the row whose DeliveryEventItemID matches. If no row
    ''' matches, ExecuteNonQuery affects zero rows and the call still returns without error, because
    ''' the count is not checked.
    ''' </summary>
    Friend Shared Sub Update(ByVal intDeliveryEventItemID As Integer, ByVal intDeliveryEventID As Integer, ByVal strItemIdentifier As String)

        Try
            ' The key appears only in the WHERE clause, so an Update can never change a row's
            ' DeliveryEventItemID.
            Dim strSql As String = "" & _
                "UPDATE [DeliveryEventItems] " & _
                "SET [DeliveryEventID] = @DeliveryEventID, " & _
                "[ItemIdentifier] = @ItemIdentifier " & _
                "WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            Using scCommon As New SqlConnection(Connection.RalbetoConnectionString)
                scCommon.Open()

                Using scmdCommand As New SqlCommand(strSql, scCommon)

                    scmdCommand.CommandTimeout = 15

                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = intDeliveryEventItemID
                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = intDeliveryEventID
                    scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = strItemIdentifier

                    scmdCommand.ExecuteNonQuery()
                End Using

                scCommon.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Update: Error updating record in table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based Update: all three values are read from drRow, so its DeliveryEventItemID selects
    ''' the target row and its other fields replace the stored ones.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrDeliveryEventItems)

        Try
            Dim strSql As String = "" & _
                "UPDATE [DeliveryEventItems] " & _
                "SET [DeliveryEventID] = @DeliveryEventID, " & _
                "[ItemIdentifier] = @ItemIdentifier " & _
                "WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            Using scCommon As New SqlConnection(Connection.RalbetoConnectionString)
                scCommon.Open()

                Using scmdCommand As New SqlCommand(strSql, scCommon)

                    scmdCommand.CommandTimeout = 15

                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventItemID)
                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventID)
                    scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = drRow(FieldNameItemIdentifier)

                    scmdCommand.ExecuteNonQuery()
                End Using

                scCommon.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Update: Error updating record in table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal intDeliveryEventItemID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        Dim strFields As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' Names without the leading @ are rejected before any connection is opened; the
                ' ApplicationException thrown here passes through the Catch below and is wrapped a
                ' second time.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes the @ to form the bracketed column name while the placeholder
                ' keeps it, so each parameter name must be a column name with @ in front.
                strFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With an empty aspParams the SET list is empty, the statement is not valid SQL, and
            ' the server error reaches the caller wrapped.
            strSql = "UPDATE [DeliveryEventItems] " & _
                "SET " & String.Join(", ", strFields.ToArray) & " " & _
                "WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSql, scConnection)
                    scmdCommand.CommandTimeout = 15

                    ' This method adds the key parameter itself, so callers pass only the columns
                    ' to change.
                    scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = intDeliveryEventItemID
                    ' AddRange attaches the caller's SqlParameter objects themselves. A
                    ' SqlParameter can belong to only one parameter collection, so each call needs
                    ' newly created parameters.
                    scmdCommand.Parameters.AddRange(aspParams)

                    scmdCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Update: Error updating record in table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update on the caller's open connection; it is neither opened nor closed here, and no
    ''' transaction is attached, so use it only when scConnection has no pending transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intDeliveryEventItemID As Integer, ByVal intDeliveryEventID As Integer, ByVal strItemIdentifier As String)

        Try
            Dim strSql As String = "" & _
                "UPDATE [DeliveryEventItems] " & _
                "SET [DeliveryEventID] = @DeliveryEventID, " & _
                "[ItemIdentifier] = @ItemIdentifier " & _
                "WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            Using scmdCommand As New SqlCommand(strSql, scConnection)

                scmdCommand.CommandTimeout = 15

                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = intDeliveryEventItemID
                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = intDeliveryEventID
                scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = strItemIdentifier

                scmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Update: Error updating record in table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based Update on the caller's connection; when drRow's key is not in the table it affects
    ''' zero rows, like the other Updates.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrDeliveryEventItems)

        Try
            Dim strSql As String = "" & _
                "UPDATE [DeliveryEventItems] " & _
                "SET [DeliveryEventID] = @DeliveryEventID, " & _
                "[ItemIdentifier] = @ItemIdentifier " & _
                "WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            Using scmdCommand As New SqlCommand(strSql, scConnection)

                scmdCommand.CommandTimeout = 15

                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventItemID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventItemID)
                scmdCommand.Parameters.Add(New SqlParameter("@DeliveryEventID", SqlDbType.Int)).Value = drRow(FieldNameDeliveryEventID)
                scmdCommand.Parameters.Add(New SqlParameter("@ItemIdentifier", SqlDbType.VarChar)).Value = drRow(FieldNameItemIdentifier)

                scmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Update: Error updating record in table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
