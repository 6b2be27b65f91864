Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductLocation

#Region "Field Name Constants"
    ''' <summary>
    ''' These names serve both as SQL column names and as keys into the clsDrProductLocation row, so
    ''' they must match the table and the row's columns.
    ''' </summary>
    Public Const FieldNamefldProductLocationID As String = "fldProductLocationID"
    Public Const FieldNamefldProductLocationDescription As String = "fldProductLocationDescription"
    Public Const FieldNamefldProductLocationActive As String = "fldProductLocationActive"
#End Region

#Region "Field Type Constants"
    ''' <summary>
    ''' The parameters below use literal SqlDbType values, not these constants, so a column type
    ''' change has to be made in both places.
    ''' </summary>
    Public Const FieldTypefldProductLocationID As SqlDbType = SqlDbType.BigInt
    Public Const FieldTypefldProductLocationDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldTypefldProductLocationActive As SqlDbType = SqlDbType.Bit
#End Region

#Region "Insert"

    ''' <summary>
    ''' Inserts a record into the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal strfldProductLocationDescription As String, ByVal blnfldProductLocationActive As Boolean) As Long

        Try

            ' The ID column is left out so the database assigns the number, which the identity
            ' query below reads back. A Nothing description leaves the parameter value null, which
            ' ADO.NET treats as not supplied and SQL Server rejects; only DBNull.Value is sent as
            ' SQL NULL.
            Const strSQL As String = "INSERT INTO [ProductLocation] ([fldProductLocationDescription], " & _
                "[fldProductLocationActive]) VALUES (@fldProductLocationDescription, @fldProductLocationActive)"

            ' Create a new connection to the database.
            Using oConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                oConn.Open()

                ' Create a new command for the connection.
                Using oCmd As New SqlCommand(strSQL, oConn)

                    ' Set the command object's properties.
                    oCmd.CommandTimeout = 30

                    ' Add parameters to the command object.
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = strfldProductLocationDescription
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = blnfldProductLocationActive

                    ' Execute the command against the connection.
                    oCmd.ExecuteNonQuery()

                End Using

                ' Retrieve the value of the AutoNumber field.
                Using oCmd As New SqlCommand("SELECT @@Identity", oConn)
                    ' Each command has its own 30-second limit, so the insert and the identity
                    ' query can each take up to 30 seconds.
                    oCmd.CommandTimeout = 30
                    ' @@Identity is kept per session, so this query runs on the same open
                    ' connection straight after the insert; on another connection it would not see
                    ' this row. It returns a Decimal, which CLng converts. A NULL result, when the
                    ' session produced no identity, makes CLng throw, and that is reported as an
                    ' insert error.
                    Insert = CLng(oCmd.ExecuteScalar)
                End Using

                ' Close the connection.
                oConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrown unchanged so a thread abort keeps its own type and is not wrapped in
            ' ApplicationException like other failures.
            Throw

        Catch ex As Exception

            ' Every other failure, including connection and timeout errors, is wrapped with the
            ' method name and table, and the original exception stays available as InnerException.
            Throw New System.ApplicationException("clsDbProductLocation.Insert: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts a record into the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal lngfldProductLocationID As Long, ByVal strfldProductLocationDescription As String, ByVal blnfldProductLocationActive As Boolean)

        Try

            ' The caller chooses fldProductLocationID here; the database does not assign it.
            Const strSQL As String = "SET IDENTITY_INSERT [ProductLocation] ON; INSERT INTO [ProductLocation] ([fldProductLocationID], " & _
                "[fldProductLocationDescription], [fldProductLocationActive]) VALUES (@fldProductLocationID, " & _
                "@fldProductLocationDescription, @fldProductLocationActive); SET IDENTITY_INSERT [ProductLocation] OFF"

            ' Create a new connection to the database.
            Using oConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                oConn.Open()

                ' Create a new command for the connection.
                Using oCmd As New SqlCommand(strSQL, oConn)

                    ' Set the command object's properties.
                    oCmd.CommandTimeout = 30

                    ' Add parameters to the command object.
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = lngfldProductLocationID
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = strfldProductLocationDescription
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = blnfldProductLocationActive

                    ' Execute the command against the connection.
                    oCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                oConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Insert: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the ProductLocation table. Auto key columns
    ''' are inserted back into the DataRow.
    ''' </summary>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal drRow As clsDbProductLocation.clsDrProductLocation)

        Try

            Const strSQL As String = "INSERT INTO [ProductLocation] ([fldProductLocationDescription], " & _
                "[fldProductLocationActive]) VALUES (@fldProductLocationDescription, @fldProductLocationActive)"

            ' Create a new connection to the database.
            Using oConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                oConn.Open()

                ' Create a new command for the connection.
                Using oCmd As New SqlCommand(strSQL, oConn)

                    ' Set the command object's properties.
                    oCmd.CommandTimeout = 30

                    ' Add parameters to the command object.
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = drRow(FieldNamefldProductLocationDescription)
                    ' Row values are passed as stored, so a DBNull description reaches the
                    ' database as NULL instead of being rejected as unsupplied.
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = drRow(FieldNamefldProductLocationActive)

                    ' Execute the command against the connection.
                    oCmd.ExecuteNonQuery()

                End Using

                ' Retrieve the value of the AutoNumber field.
                Using oCmd As New SqlCommand("SELECT @@Identity", oConn)
                    oCmd.CommandTimeout = 30
                    ' The scalar goes into the row without CLng, so the row's ID column receives
                    ' the Decimal, or DBNull, from @@Identity and the row's own column conversion
                    ' applies.
                    drRow(FieldNamefldProductLocationID) = oCmd.ExecuteScalar
                End Using

                ' Close the connection.
                oConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.InsertAutoKeys: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal drRow As clsDbProductLocation.clsDrProductLocation)

        Try

            ' The ID is read from the row, so the row must already hold its key before this call.
            Const strSQL As String = "SET IDENTITY_INSERT [ProductLocation] ON; INSERT INTO [ProductLocation] ([fldProductLocationID], " & _
                "[fldProductLocationDescription], [fldProductLocationActive]) VALUES (@fldProductLocationID, " & _
                "@fldProductLocationDescription, @fldProductLocationActive); SET IDENTITY_INSERT [ProductLocation] OFF"

            ' Create a new connection to the database.
            Using oConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                oConn.Open()

                ' Create a new command for the connection.
                Using oCmd As New SqlCommand(strSQL, oConn)

                    ' Set the command object's properties.
                    oCmd.CommandTimeout = 30

                    ' Add parameters to the command object.
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = drRow(FieldNamefldProductLocationID)
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = drRow(FieldNamefldProductLocationDescription)
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = drRow(FieldNamefldProductLocationActive)

                    ' Execute the command against the connection.
                    oCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                oConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Insert: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, _
            ByVal strfldProductLocationDescription As String, ByVal blnfldProductLocationActive As Boolean) As Long

        ' The caller's connection must already be open. It is neither opened nor closed here, so
        ' the caller keeps ownership and can run further commands in the same session.
        Try

            Const strSQL As String = "INSERT INTO [ProductLocation] ([fldProductLocationDescription], " & _
                "[fldProductLocationActive]) VALUES (@fldProductLocationDescription, @fldProductLocationActive)"

            ' Create a new command for the connection.
            Using oCmd As New SqlCommand(strSQL, scConnection)

                ' Set the command object's properties.
                oCmd.CommandTimeout = 30

                ' Add parameters to the command object.
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = strfldProductLocationDescription
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = blnfldProductLocationActive

                ' Execute the command against the connection.
                oCmd.ExecuteNonQuery()

            End Using

            ' Retrieve the value of the AutoNumber field.
            Using oCmd As New SqlCommand("SELECT @@Identity", scConnection)
                oCmd.CommandTimeout = 30
                Insert = CLng(oCmd.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Insert: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts a record into the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, _
            ByVal lngfldProductLocationID As Long, ByVal strfldProductLocationDescription As String, ByVal blnfldProductLocationActive As Boolean)

        Try

            Const strSQL As String = "INSERT INTO [ProductLocation] ([fldProductLocationID], " & _
                "[fldProductLocationDescription], [fldProductLocationActive]) VALUES (@fldProductLocationID, " & _
                "@fldProductLocationDescription, @fldProductLocationActive)"

            ' Create a new command for the connection.
            Using oCmd As New SqlCommand(strSQL, scConnection)

                ' Set the command object's properties.
                oCmd.CommandTimeout = 30

                ' Add parameters to the command object.
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = lngfldProductLocationID
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = strfldProductLocationDescription
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = blnfldProductLocationActive

                ' Execute the command against the connection.
                oCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Insert: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the ProductLocation table. Auto key columns
    ''' are inserted back into the DataRow.
    ''' </summary>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbProductLocation.clsDrProductLocation)

        Try

            Const strSQL As String = "INSERT INTO [ProductLocation] ([fldProductLocationDescription], " & _
                "[fldProductLocationActive]) VALUES (@fldProductLocationDescription, @fldProductLocationActive)"

            ' Create a new command for the connection.
            Using oCmd As New SqlCommand(strSQL, scConnection)

                ' Set the command object's properties.
                oCmd.CommandTimeout = 30

                ' Add parameters to the command object.
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = drRow(FieldNamefldProductLocationDescription)
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = drRow(FieldNamefldProductLocationActive)

                ' Execute the command against the connection.
                oCmd.ExecuteNonQuery()

            End Using

            ' Retrieve the value of the AutoNumber field.
            Using oCmd As New SqlCommand("SELECT @@Identity", scConnection)
                oCmd.CommandTimeout = 30
                drRow(FieldNamefldProductLocationID) = oCmd.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.InsertAutoKeys: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbProductLocation.clsDrProductLocation)

        Try

            Const strSQL As String = "INSERT INTO [ProductLocation] ([fldProductLocationID], " & _
                "[fldProductLocationDescription], [fldProductLocationActive]) VALUES (@fldProductLocationID, " & _
                "@fldProductLocationDescription, @fldProductLocationActive)"

            ' Create a new command for the connection.
            Using oCmd As New SqlCommand(strSQL, scConnection)

                ' Set the command object's properties.
                oCmd.CommandTimeout = 30

                ' Add parameters to the command object.
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = drRow(FieldNamefldProductLocationID)
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = drRow(FieldNamefldProductLocationDescription)
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = drRow(FieldNamefldProductLocationActive)

                ' Execute the command against the connection.
                oCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Insert: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal strfldProductLocationDescription As String, _
            ByVal blnfldProductLocationActive As Boolean) As Long

        ' scConnection must be the connection stTransaction was started on. The insert and the
        ' identity lookup commit or roll back with the caller's transaction, never here.
        Try

            Const strSQL As String = "INSERT INTO [ProductLocation] ([fldProductLocationDescription], " & _
                "[fldProductLocationActive]) VALUES (@fldProductLocationDescription, @fldProductLocationActive)"

            ' Create a new command for the connection.
            Using oCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command object's properties.
                oCmd.CommandTimeout = 30

                ' Add parameters to the command object.
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = strfldProductLocationDescription
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = blnfldProductLocationActive

                ' Execute the command against the connection.
                oCmd.ExecuteNonQuery()

            End Using

            ' Retrieve the value of the AutoNumber field.
            Using oCmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The connection has a pending transaction, so every command on it must carry
                ' stTransaction or SqlCommand refuses to execute. Passing it here also keeps the
                ' identity lookup in the same session as the insert.
                oCmd.CommandTimeout = 30
                Insert = CLng(oCmd.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Insert: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts a record into the ProductLocation table
    ''' in a transaction.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal lngfldProductLocationID As Long, _
            ByVal strfldProductLocationDescription As String, ByVal blnfldProductLocationActive As Boolean)

        Try

            Const strSQL As String = "INSERT INTO [ProductLocation] ([fldProductLocationID], " & _
                "[fldProductLocationDescription], [fldProductLocationActive]) VALUES (@fldProductLocationID, " & _
                "@fldProductLocationDescription, @fldProductLocationActive)"

            ' Create a new command for the transaction.
            Using oCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command object's properties.
                oCmd.CommandTimeout = 30

                ' Add parameters to the command object.
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = lngfldProductLocationID
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = strfldProductLocationDescription
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = blnfldProductLocationActive

                ' Execute the command against the connection.
                oCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Insert: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the ProductLocation table. Auto key columns
    ''' are inserted back into the DataRow.
    ''' </summary>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbProductLocation.clsDrProductLocation)

        Try

            Const strSQL As String = "INSERT INTO [ProductLocation] ([fldProductLocationDescription], " & _
                "[fldProductLocationActive]) VALUES (@fldProductLocationDescription, @fldProductLocationActive)"

            ' Create a new command for the connection.
            Using oCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command object's properties.
                oCmd.CommandTimeout = 30

                ' Add parameters to the command object.
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = drRow(FieldNamefldProductLocationDescription)
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = drRow(FieldNamefldProductLocationActive)

                ' Execute the command against the connection.
                oCmd.ExecuteNonQuery()

            End Using

            ' Retrieve the value of the AutoNumber field.
            Using oCmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                oCmd.CommandTimeout = 30
                drRow(FieldNamefldProductLocationID) = oCmd.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.InsertAutoKeys: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbProductLocation.clsDrProductLocation)

        Try

            Const strSQL As String = "INSERT INTO [ProductLocation] ([fldProductLocationID], " & _
                "[fldProductLocationDescription], [fldProductLocationActive]) VALUES (@fldProductLocationID, " & _
                "@fldProductLocationDescription, @fldProductLocationActive)"

            ' Create a new command for the connection.
            Using oCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command object's properties.
                oCmd.CommandTimeout = 30

                ' Add parameters to the command object.
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = drRow(FieldNamefldProductLocationID)
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = drRow(FieldNamefldProductLocationDescription)
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = drRow(FieldNamefldProductLocationActive)

                ' Execute the command against the connection.
                oCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Insert: " & _
                "Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Update"
    ''' <summary>
    ''' Updates a record in the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal lngfldProductLocationID As Long, ByVal strfldProductLocationDescription As String, ByVal blnfldProductLocationActive As Boolean)

        Try

            ' The affected-row count is not checked, so an ID that matches no row changes nothing
            ' and raises no error.
            Const strSQL As String = "UPDATE [ProductLocation] SET [fldProductLocationDescription] = " & _
                "@fldProductLocationDescription, [fldProductLocationActive] = @fldProductLocationActive " & _
                "WHERE [fldProductLocationID] = @fldProductLocationID"

            ' Create a new connection to the database.
            Using oConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                oConn.Open()

                ' Create a new command for the connection.
                Using oCmd As New SqlCommand(strSQL, oConn)

                    ' Set the command object's properties.
                    oCmd.CommandTimeout = 30

                    ' Add parameters to the command object.
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = lngfldProductLocationID
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = strfldProductLocationDescription
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = blnfldProductLocationActive

                    ' Execute the command against the connection.
                    oCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                oConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Update: " & _
                "Error updating record in table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal drRow As clsDbProductLocation.clsDrProductLocation)

        Try

            Const strSQL As String = "UPDATE [ProductLocation] SET [fldProductLocationDescription] = " & _
                "@fldProductLocationDescription, [fldProductLocationActive] = @fldProductLocationActive " & _
                "WHERE [fldProductLocationID] = @fldProductLocationID"

            ' Create a new connection to the database.
            Using oConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                oConn.Open()

                ' Create a new command for the connection.
                Using oCmd As New SqlCommand(strSQL, oConn)

                    ' Set the command object's properties.
                    oCmd.CommandTimeout = 30

                    ' Add parameters to the command object.
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = drRow(FieldNamefldProductLocationID)
                    ' The row's ID value selects the record, so it must be the stored key. The
                    ' row's description and active values overwrite both columns.
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = drRow(FieldNamefldProductLocationDescription)
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = drRow(FieldNamefldProductLocationActive)

                    ' Execute the command against the connection.
                    oCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                oConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Update: " & _
                "Error updating record in table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal lngfldProductLocationID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Try

            ' Only the columns passed in aspParams are written, and every other column keeps its
            ' stored value. With no parameters the SET list is empty, the server rejects the
            ' statement, and the caller gets the wrapped ApplicationException.
            Dim colFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' could not match a placeholder in the statement, so it is
                ' refused before any connection is opened. This exception is caught below and
                ' wrapped again with the Update prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter "@Name" becomes the assignment "[Name] = @Name", so parameter
                ' names must equal column names. For example "@fldProductLocationActive" gives
                ' "[fldProductLocationActive] = @fldProductLocationActive". TrimStart drops every
                ' leading '@', not just the first.
                colFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "]" & " = " & _
                        spParam.ParameterName)
            Next

            ' The key parameter is added separately below, so aspParams carries only the columns
            ' to set.
            Dim strSQL As String = "UPDATE [ProductLocation] SET " _
                    & String.Join(", ", colFields.ToArray) _
                    & " WHERE [fldProductLocationID] = @fldProductLocationID"

            ' Create a new connection to the database.
            Using oConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                oConn.Open()

                ' Create a new command for the connection.
                Using oCmd As New SqlCommand(strSQL, oConn)

                    ' Set the command object's properties.
                    oCmd.CommandTimeout = 30

                    ' Add key parameters to the command object.
                    oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = lngfldProductLocationID

                    ' Add field parameters to the command object.
                    oCmd.Parameters.AddRange(aspParams)

                    ' Execute the command against the connection.
                    oCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                oConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Update: " & _
                "Error updating record in table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
            ByVal lngfldProductLocationID As Long, ByVal strfldProductLocationDescription As String, ByVal blnfldProductLocationActive As Boolean)

        ' As with the other caller-connection overloads, scConnection must already be open and
        ' stays open afterwards.
        Try

            Const strSQL As String = "UPDATE [ProductLocation] SET [fldProductLocationDescription] = " & _
                "@fldProductLocationDescription, [fldProductLocationActive] = @fldProductLocationActive " & _
                "WHERE [fldProductLocationID] = @fldProductLocationID"

            ' Create a new command for the connection.
            Using oCmd As New SqlCommand(strSQL, scConnection)

                ' Set the command object's properties.
                oCmd.CommandTimeout = 30

                ' Add parameters to the command object.
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = lngfldProductLocationID
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = strfldProductLocationDescription
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = blnfldProductLocationActive

                ' Execute the command against the connection.
                oCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Update: " & _
                "Error updating record in table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the ProductLocation table.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
            ByVal drRow As clsDbProductLocation.clsDrProductLocation)

        Try

            Const strSQL As String = "UPDATE [ProductLocation] SET [fldProductLocationDescription] = " & _
                "@fldProductLocationDescription, [fldProductLocationActive] = @fldProductLocationActive " & _
                "WHERE [fldProductLocationID] = @fldProductLocationID"

            ' Create a new command for the connection.
            Using oCmd As New SqlCommand(strSQL, scConnection)

                ' Set the command object's properties.
                oCmd.CommandTimeout = 30

                ' Add parameters to the command object.
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationID", SqlDbType.BigInt)).Value = drRow(FieldNamefldProductLocationID)
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationDescription", SqlDbType.VarChar)).Value = drRow(FieldNamefldProductLocationDescription)
                oCmd.Parameters.Add(New SqlParameter("@fldProductLocationActive", SqlDbType.Bit)).Value = drRow(FieldNamefldProductLocationActive)

                ' Execute the command against the connection.
                oCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLocation.Update: " & _
                "Error updating record in table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
