Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrdersExtension

#Region " Class Member Declarations "
    ''' <summary>
    ''' These names are used to read values from clsRalbetoDrOrdersExtension rows, so they must match
    ''' the typed row's column names. Every column is Int, matching the SqlDbType given to each
    ''' parameter.
    ''' </summary>
    Public Const FieldNameOrderExtensionID As String = "OrderExtensionID", FieldTypeOrderExtensionID As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderID As String = "OrderID", FieldTypeOrderID As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderSource As String = "OrderSource", FieldTypeOrderSource As SqlDbType = SqlDbType.Int
#End Region

#Region " Public Shared Insert Methods "
    ''' <summary>
    ''' All three columns come from the caller, including the key OrderExtensionID; nothing here
    ''' generates an ID.
    ''' </summary>
    Friend Shared Sub Insert( _
    ByVal intOrderExtensionID As Integer, _
    ByVal intOrderID As Integer, _
    ByVal intOrderSource As Integer)
        Try
            Dim strSQL As String = "INSERT INTO [OrdersExtension] ([OrderExtensionID], [OrderID], [OrderSource]) VALUES (@OrderExtensionID, @OrderID, @OrderSource)"
            ' A new connection is made for each call, so this insert can't share a transaction
            ' with other work. The overloads taking a connection and transaction handle that case.
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = intOrderExtensionID
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = intOrderSource
                    cm.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            ' Wrapping adds the method and table name to the message, while the original exception
            ' is kept in InnerException.
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Insert: Error inserting record to table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Takes all three column values from the row, including OrderExtensionID, which the caller
    ''' must already have set. Values are passed as read, so a DBNull column is sent as NULL.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
    ByVal drRow As clsRalbetoDrOrdersExtension)
        Try
            Dim strSQL As String = "INSERT INTO [OrdersExtension] ([OrderExtensionID], [OrderID], [OrderSource]) VALUES (@OrderExtensionID, @OrderID, @OrderSource)"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderExtensionID)
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = drRow.Item(FieldNameOrderSource)
                    cm.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Insert: Error inserting record to table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open; this method neither opens nor
    ''' closes it. The connection must not have a pending local transaction, because SqlClient
    ''' refuses to run a command without its Transaction set on such a connection. Use the overload
    ''' taking a SqlTransaction in that case.
    ''' </summary>
    Friend Shared Sub Insert( _
    ByVal scConnection As SqlConnection, _
    ByVal intOrderExtensionID As Integer, _
    ByVal intOrderID As Integer, _
    ByVal intOrderSource As Integer)
        Try
            Dim strSQL As String = "INSERT INTO [OrdersExtension] ([OrderExtensionID], [OrderID], [OrderSource]) VALUES (@OrderExtensionID, @OrderID, @OrderSource)"
                Using cm As New SqlCommand(strSQL, scConnection)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = intOrderExtensionID
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = intOrderSource
                    cm.ExecuteNonQuery()
                End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Insert: Error inserting record to table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the row-based insert, but on the caller's open connection; the connection is left
    ''' open afterwards.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
    ByVal scConnection As SqlConnection, _
    ByVal drRow As clsRalbetoDrOrdersExtension)
        Try
            Dim strSQL As String = "INSERT INTO [OrdersExtension] ([OrderExtensionID], [OrderID], [OrderSource]) VALUES (@OrderExtensionID, @OrderID, @OrderSource)"
                Using cm As New SqlCommand(strSQL, scConnection)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderExtensionID)
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = drRow.Item(FieldNameOrderSource)
                    cm.ExecuteNonQuery()
                End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Insert: Error inserting record to table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The command joins stTransaction, so the row is committed or rolled back together with the
    ''' caller's other work. The transaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Insert( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intOrderExtensionID As Integer, _
    ByVal intOrderID As Integer, _
    ByVal intOrderSource As Integer)
        Try
            Dim strSQL As String = "INSERT INTO [OrdersExtension] ([OrderExtensionID], [OrderID], [OrderSource]) VALUES (@OrderExtensionID, @OrderID, @OrderSource)"
                Using cm As New SqlCommand(strSQL, scConnection, stTransaction)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = intOrderExtensionID
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = intOrderSource
                    cm.ExecuteNonQuery()
                End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Insert: Error inserting record to table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the row-based insert, enlisted in the caller's transaction on scConnection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal drRow As clsRalbetoDrOrdersExtension)
        Try
            Dim strSQL As String = "INSERT INTO [OrdersExtension] ([OrderExtensionID], [OrderID], [OrderSource]) VALUES (@OrderExtensionID, @OrderID, @OrderSource)"
                Using cm As New SqlCommand(strSQL, scConnection, stTransaction)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderExtensionID)
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = drRow.Item(FieldNameOrderSource)
                    cm.ExecuteNonQuery()
                End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Insert: Error inserting record to table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Public Shared Update Methods "
    ''' <summary>
    ''' Only OrderID and OrderSource change; OrderExtensionID selects the row and is never updated.
    ''' The affected-row count is not checked, so an ID that matches no row updates nothing and
    ''' raises no error.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal intOrderExtensionID As Integer, _
    ByVal intOrderID As Integer, _
    ByVal intOrderSource As Integer)
        Try
            Dim strSQL As String = "UPDATE [OrdersExtension] SET [OrderID] = @OrderID, [OrderSource] = @OrderSource WHERE [OrderExtensionID] = @OrderExtensionID"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = intOrderExtensionID
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = intOrderSource
                    cm.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Update: Error updating record in table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The key and the new values come from the row's columns named by the Field constants.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal drRow As clsRalbetoDrOrdersExtension)
        Try
            Dim strSQL As String = "UPDATE [OrdersExtension] SET [OrderID] = @OrderID, [OrderSource] = @OrderSource WHERE [OrderExtensionID] = @OrderExtensionID"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderExtensionID)
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = drRow.Item(FieldNameOrderSource)
                    cm.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Update: Error updating record in table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update( _
    ByVal intOrderExtensionID As Integer, _
    ParamArray aspParams() As SqlParameter)
        Dim aryFields As New List(Of String)
        Try
            For Each p As SqlParameter In aspParams
                ' This check runs before any connection opens. The ApplicationException raised
                ' here is caught below and wrapped again as an update error.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' The name is used as a bracketed column identifier, so it must match a column of
                ' OrdersExtension.
                aryFields.Add("[" & p.ParameterName.TrimStart("@"c) & "] = " & p.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [OrdersExtension] SET " & String.Join(", ", aryFields.ToArray) & " WHERE [OrderExtensionID] = @OrderExtensionID"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    ' The key parameter is added here, so aspParams must not also carry
                    ' @OrderExtensionID.
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = intOrderExtensionID
                    ' These are the caller's own SqlParameter objects. ADO.NET lets a parameter
                    ' belong to only one collection, so the same instances can't be passed to a
                    ' second call.
                    cm.Parameters.AddRange(aspParams)
                    cm.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Update: Error updating record in table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same update on the caller's connection, which must be open and must not have a pending local
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal intOrderExtensionID As Integer, _
    ByVal intOrderID As Integer, _
    ByVal intOrderSource As Integer)
        Try
            Dim strSQL As String = "UPDATE [OrdersExtension] SET [OrderID] = @OrderID, [OrderSource] = @OrderSource WHERE [OrderExtensionID] = @OrderExtensionID"
                Using cm As New SqlCommand(strSQL, scConnection)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = intOrderExtensionID
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = intOrderSource
                    cm.ExecuteNonQuery()
                End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Update: Error updating record in table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal drRow As clsRalbetoDrOrdersExtension)
        Try
            Dim strSQL As String = "UPDATE [OrdersExtension] SET [OrderID] = @OrderID, [OrderSource] = @OrderSource WHERE [OrderExtensionID] = @OrderExtensionID"
                Using cm As New SqlCommand(strSQL, scConnection)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderExtensionID)
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = drRow.Item(FieldNameOrderSource)
                    cm.ExecuteNonQuery()
                End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Update: Error updating record in table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same column-from-name rule as the overload without a connection, but runs on the caller's
    ''' connection, which must already be open.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal intOrderExtensionID As Integer, _
    ParamArray aspParams() As SqlParameter)
        Dim aryFields As New List(Of String)
        Try
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                aryFields.Add("[" & p.ParameterName.TrimStart("@"c) & "] = " & p.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [OrdersExtension] SET " & String.Join(", ", aryFields.ToArray) & " WHERE [OrderExtensionID] = @OrderExtensionID"
                Using cm As New SqlCommand(strSQL, scConnection)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = intOrderExtensionID
                    cm.Parameters.AddRange(aspParams)
                    cm.ExecuteNonQuery()
                End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Update: Error updating record in table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same update enlisted in stTransaction, so it takes effect only if the caller commits.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intOrderExtensionID As Integer, _
    ByVal intOrderID As Integer, _
    ByVal intOrderSource As Integer)
        Try
            Dim strSQL As String = "UPDATE [OrdersExtension] SET [OrderID] = @OrderID, [OrderSource] = @OrderSource WHERE [OrderExtensionID] = @OrderExtensionID"
                Using cm As New SqlCommand(strSQL, scConnection, stTransaction)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = intOrderExtensionID
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = intOrderSource
                    cm.ExecuteNonQuery()
                End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Update: Error updating record in table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal drRow As clsRalbetoDrOrdersExtension)
        Try
            Dim strSQL As String = "UPDATE [OrdersExtension] SET [OrderID] = @OrderID, [OrderSource] = @OrderSource WHERE [OrderExtensionID] = @OrderExtensionID"
                Using cm As New SqlCommand(strSQL, scConnection, stTransaction)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderExtensionID)
                    cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                    cm.Parameters.Add("@OrderSource", SqlDbType.Int).Value = drRow.Item(FieldNameOrderSource)
                    cm.ExecuteNonQuery()
                End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Update: Error updating record in table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same column-from-name rule, run inside the caller's transaction, which must belong to
    ''' scConnection.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intOrderExtensionID As Integer, _
    ParamArray aspParams() As SqlParameter)
        Dim aryFields As New List(Of String)
        Try
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                aryFields.Add("[" & p.ParameterName.TrimStart("@"c) & "] = " & p.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [OrdersExtension] SET " & String.Join(", ", aryFields.ToArray) & " WHERE [OrderExtensionID] = @OrderExtensionID"
                Using cm As New SqlCommand(strSQL, scConnection, stTransaction)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.Add("@OrderExtensionID", SqlDbType.Int).Value = intOrderExtensionID
                    cm.Parameters.AddRange(aspParams)
                    cm.ExecuteNonQuery()
                End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.Update: Error updating record in table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Public Shared GetDataRow Methods "
    ''' <summary>
    ''' Reads the whole table and keeps only its first row, or Nothing when the table is empty. Row
    ''' order isn't fixed because there is no ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrOrdersExtension
        Dim drReturn As clsRalbetoDrOrdersExtension = Nothing
        Try
            Dim strSQL As String = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    Using da As New SqlDataAdapter(cm)
                        Using dt As New clsRalbetoDtOrdersExtension
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
        Return drReturn
    End Function

    Friend Shared Function GetDataRow( _
    ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDrOrdersExtension
        Dim drReturn As clsRalbetoDrOrdersExtension = Nothing
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL As String = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, unlike TrimStart in the Update
                ' overloads.
                aryWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15 ' This query is not time critical so it is safe to wait 15 seconds for database contention to clear
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        Using dt As New clsRalbetoDtOrdersExtension
                            da.Fill(dt)
                            ' There is no ORDER BY, so when several rows match, the server decides
                            ' which one comes first.
                            If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            ' This is thrown when certain types of reports are closed by report viewer
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
        Return drReturn
    End Function
#End Region

End Class
