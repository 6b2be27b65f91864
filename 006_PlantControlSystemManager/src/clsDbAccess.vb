Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbAccess

	''' <summary>
	''' These names are used both as keys into clsDrAccess rows and, with an "@" prefix, as
	''' parameter names for the ParamArray Update. They must therefore match the [Access] column
	''' names.
	''' </summary>
	Public Const FieldNamefldAccessID As String = "fldAccessID"
	Public Const FieldTypefldAccessID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldAccessDescription As String = "fldAccessDescription"
	Public Const FieldTypefldAccessDescription As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldAccessActive As String = "fldAccessActive"
	Public Const FieldTypefldAccessActive As SqlDbType = SqlDbType.Bit

#Region " Insert Methods "

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="strfldAccessDescription">
    '''   The new value for  the fldAccessDescription column. Cannot be Nothing.
    ''' </param>
    ''' <param name="blnfldAccessActive">
    '''   The new value for the fldAccessActive column. Can be Nothing.
    ''' </param>
    ''' <returns>
    '''   The auto-generated ID.
    ''' </returns>
    Friend Shared Function Insert( _
                ByVal strfldAccessDescription As String, _
                ByVal blnfldAccessActive As Boolean?) As Long

        Try
            Const strINSERT As String = "INSERT INTO [Access] " & _
                        "([fldAccessDescription], [fldAccessActive]) " & _
                        "VALUES (@fldAccessDescription, @fldAccessActive)"

            ' Each call opens and disposes its own connection, so it never joins a caller's
            ' transaction. Use the overloads taking a connection or transaction for that.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdInsert As New SqlCommand(strINSERT, scConnection)
                    ' Each command is limited to 30 seconds. A timeout surfaces as a SqlException,
                    ' which is wrapped below.
                    cmdInsert.CommandTimeout = 30

                    'fill in parameters
                    cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = strfldAccessDescription
                    ' A Nothing value is turned into DBNull.Value to send SQL NULL. A parameter
                    ' whose Value is Nothing counts as not supplied, and the statement would fail.
                    If blnfldAccessActive Is Nothing Then
                        cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = blnfldAccessActive
                    End If

                    'Execute the insert
                    cmdInsert.ExecuteNonQuery()
                End Using

                'Retrieve the auto-generated ID
                Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                    cmdIdentity.CommandTimeout = 30
                    ' @@Identity is per session, so it must run on this same open connection,
                    ' after the insert and before any other insert on it. SQL Server returns it as
                    ' a numeric value that ExecuteScalar gives as a Decimal. When no identity
                    ' value exists it is DBNull, CLng throws, and the caller sees the wrapped
                    ' ApplicationException.
                    Insert = CLng(cmdIdentity.ExecuteScalar())
                End Using

                ' Dispose at End Using also closes the connection. If an exception skips this
                ' line, the Using block still releases the connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so the handler below does not report it as a
            ' database error.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped with the method and table name, and the original
            ' exception stays available as InnerException.
            Throw New ApplicationException("clsDbAccess.Insert: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="lngfldAccessID">
    '''   The new value for the fldAccessID column.
    ''' </param>
    ''' <param name="strfldAccessDescription">
    '''   The new value for  the fldAccessDescription column. Cannot be Nothing.
    ''' </param>
    ''' <param name="blnfldAccessActive">
    '''   The new value for the fldAccessActive column. Can be Nothing.
    ''' </param>
    Friend Shared Sub Insert(lngfldAccessID As Long, _
                ByVal strfldAccessDescription As String, _
                ByVal blnfldAccessActive As Boolean?)

        Try
            ' IDENTITY_INSERT is switched on for [Access] around the insert, so the identity column
            ' takes the explicit value.
            Const strINSERT As String = "SET IDENTITY_INSERT [Access] ON; INSERT INTO [Access]" & _
                        " ([fldAccessID], [fldAccessDescription], [fldAccessActive])" & _
                        " VALUES (@fldAccessID, @fldAccessDescription, @fldAccessActive); SET IDENTITY_INSERT [Access] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdInsert As New SqlCommand(strINSERT, scConnection)
                    cmdInsert.CommandTimeout = 30

                    'fill in parameters
                    cmdInsert.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                    ' The description is passed as given. Nothing here leaves the parameter
                    ' unsupplied, so the insert fails with a missing-parameter error, wrapped
                    ' below.
                    cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = strfldAccessDescription
                    If blnfldAccessActive Is Nothing Then
                        cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = blnfldAccessActive
                    End If

                    'Execute the insert
                    cmdInsert.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Insert: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="drRow">
    '''   The Access
    '''   row. 
    ''' </param>
    Friend Shared Sub InsertAutoKeys(drRow As clsDrAccess)

        Try
            Const strINSERT As String = "INSERT INTO [Access]" & _
                        " ([fldAccessDescription], [fldAccessActive])" & _
                        " VALUES (@fldAccessDescription, @fldAccessActive)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdInsert As New SqlCommand(strINSERT, scConnection)
                    cmdInsert.CommandTimeout = 30

                    'fill in parameters
                    cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldAccessDescription)
                    ' Row values are passed straight through with no Nothing-to-DBNull mapping. A
                    ' null column in the row must therefore already hold DBNull.Value.
                    cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = drRow(FieldNamefldAccessActive)

                    'Execute the insert
                    cmdInsert.ExecuteNonQuery()
                End Using

                'Retrieve the auto-generated ID
                Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                    cmdIdentity.CommandTimeout = 30
                    ' Unlike Insert, the scalar is stored into the row without CLng. The row
                    ' therefore receives whatever ExecuteScalar returns, including DBNull when no
                    ' identity value exists.
                    drRow(FieldNamefldAccessID) = cmdIdentity.ExecuteScalar()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.InsertAutoKeys: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="drRow">
    '''   The Access
    '''   row. 
    ''' </param>
    Friend Shared Sub InsertManualKeys(drRow As clsDrAccess)

        Try
            ' The row supplies fldAccessID itself, and nothing is read back into it afterwards.
            Const strINSERT As String = "SET IDENTITY_INSERT [Access] ON; INSERT INTO [Access]" & _
                        " ([fldAccessID], [fldAccessDescription], [fldAccessActive])" & _
                        " VALUES (@fldAccessID, @fldAccessDescription, @fldAccessActive); SET IDENTITY_INSERT [Access] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdInsert As New SqlCommand(strINSERT, scConnection)
                    cmdInsert.CommandTimeout = 30

                    'fill in parameters
                    cmdInsert.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                    ' As in InsertAutoKeys, row values are sent unchanged, so nulls must already
                    ' be DBNull.Value in the row.
                    cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldAccessDescription)
                    cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = drRow(FieldNamefldAccessActive)

                    'Execute the insert
                    cmdInsert.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Insert: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="strfldAccessDescription">
    '''   The new value for  the fldAccessDescription column. Cannot be Nothing.
    ''' </param>
    ''' <param name="blnfldAccessActive">
    '''   The new value for the fldAccessActive column. Can be Nothing.
    ''' </param>
    ''' <returns>
    '''   The auto-generated ID.
    ''' </returns>
    Friend Shared Function Insert( _
                scConnection As SqlConnection, _
                ByVal strfldAccessDescription As String, _
                ByVal blnfldAccessActive As Boolean?) As Long

        Try
            Const strINSERT As String = "INSERT INTO [Access] " & _
                        "([fldAccessDescription], [fldAccessActive]) " & _
                        "VALUES (@fldAccessDescription, @fldAccessActive)"

            ' The caller owns scConnection: it must already be open, and it is neither opened nor
            ' closed here. If it has a pending local transaction, use the overload that takes the
            ' SqlTransaction, since a command without it is refused.
            Using cmdInsert As New SqlCommand(strINSERT, scConnection)
                cmdInsert.CommandTimeout = 30

                'fill in parameters
                cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = strfldAccessDescription
                If blnfldAccessActive Is Nothing Then
                    cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = blnfldAccessActive
                End If

                'Execute the insert
                cmdInsert.ExecuteNonQuery()
            End Using

            'Retrieve the auto-generated ID
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                cmdIdentity.CommandTimeout = 30
                Insert = CLng(cmdIdentity.ExecuteScalar())
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Insert: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="lngfldAccessID">
    '''   The new value for the fldAccessID column.
    ''' </param>
    ''' <param name="strfldAccessDescription">
    '''   The new value for  the fldAccessDescription column. Cannot be Nothing.
    ''' </param>
    ''' <param name="blnfldAccessActive">
    '''   The new value for the fldAccessActive column. Can be Nothing.
    ''' </param>
    Friend Shared Sub Insert(scConnection As SqlConnection, lngfldAccessID As Long, _
                ByVal strfldAccessDescription As String, _
                ByVal blnfldAccessActive As Boolean?)

        Try
            ' The session here is the caller's connection, so an IDENTITY_INSERT setting made on
            ' it beforehand applies to this insert.
            Const strINSERT As String = "INSERT INTO [Access]" & _
                        " ([fldAccessID], [fldAccessDescription], [fldAccessActive])" & _
                        " VALUES (@fldAccessID, @fldAccessDescription, @fldAccessActive)"

            Using cmdInsert As New SqlCommand(strINSERT, scConnection)
                cmdInsert.CommandTimeout = 30

                'fill in parameters
                cmdInsert.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = strfldAccessDescription
                If blnfldAccessActive Is Nothing Then
                    cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = blnfldAccessActive
                End If

                'Execute the insert
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Insert: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="drRow">
    '''   The Access
    '''   row. 
    ''' </param>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, drRow As clsDrAccess)

        Try
            Const strINSERT As String = "INSERT INTO [Access]" & _
                        " ([fldAccessDescription], [fldAccessActive])" & _
                        " VALUES (@fldAccessDescription, @fldAccessActive)"


            ' This runs on the caller's open connection, which stays open afterwards. The identity
            ' read below depends on that same session.
            Using cmdInsert As New SqlCommand(strINSERT, scConnection)
                cmdInsert.CommandTimeout = 30

                'fill in parameters
                cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldAccessDescription)
                cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = drRow(FieldNamefldAccessActive)

                'Execute the insert
                cmdInsert.ExecuteNonQuery()
            End Using

            'Retrieve the auto-generated ID
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                cmdIdentity.CommandTimeout = 30
                drRow(FieldNamefldAccessID) = cmdIdentity.ExecuteScalar()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.InsertAutoKeys: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="drRow">
    '''   The Access
    '''   row. 
    ''' </param>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsDrAccess)

        Try
            Const strINSERT As String = "INSERT INTO [Access]" & _
                        " ([fldAccessID], [fldAccessDescription], [fldAccessActive])" & _
                        " VALUES (@fldAccessID, @fldAccessDescription, @fldAccessActive)"


            Using cmdInsert As New SqlCommand(strINSERT, scConnection)
                cmdInsert.CommandTimeout = 30

                'fill in parameters
                cmdInsert.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldAccessDescription)
                cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = drRow(FieldNamefldAccessActive)

                'Execute the insert
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Insert: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="strfldAccessDescription">
    '''   The new value for  the fldAccessDescription column. Cannot be Nothing.
    ''' </param>
    ''' <param name="blnfldAccessActive">
    '''   The new value for the fldAccessActive column. Can be Nothing.
    ''' </param>
    ''' <returns>
    '''   The auto-generated ID.
    ''' </returns>
    Friend Shared Function Insert( _
                scConnection As SqlConnection, stTransaction As SqlTransaction, _
                ByVal strfldAccessDescription As String, _
                ByVal blnfldAccessActive As Boolean?) As Long

        Try
            Const strINSERT As String = "INSERT INTO [Access] " & _
                        "([fldAccessDescription], [fldAccessActive]) " & _
                        "VALUES (@fldAccessDescription, @fldAccessActive)"

            ' Passing stTransaction enlists the insert in the caller's transaction. Nothing is
            ' committed or rolled back here; on failure the wrapped exception is the only signal,
            ' and the caller decides.
            Using cmdInsert As New SqlCommand(strINSERT, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 30

                'fill in parameters
                cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = strfldAccessDescription
                If blnfldAccessActive Is Nothing Then
                    cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = blnfldAccessActive
                End If

                'Execute the insert
                cmdInsert.ExecuteNonQuery()
            End Using

            'Retrieve the auto-generated ID
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The identity query must carry the same transaction as the insert. SqlClient
                ' refuses to run a command without it while the connection has a pending local
                ' transaction.
                cmdIdentity.CommandTimeout = 30
                Insert = CLng(cmdIdentity.ExecuteScalar())
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Insert: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="lngfldAccessID">
    '''   The new value for the fldAccessID column.
    ''' </param>
    ''' <param name="strfldAccessDescription">
    '''   The new value for  the fldAccessDescription column. Cannot be Nothing.
    ''' </param>
    ''' <param name="blnfldAccessActive">
    '''   The new value for the fldAccessActive column. Can be Nothing.
    ''' </param>
    Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldAccessID As Long, _
                ByVal strfldAccessDescription As String, _
                ByVal blnfldAccessActive As Boolean?)

        Try
            ' This has the same IDENTITY_INSERT condition as the other explicit-ID insert on a
            ' caller's connection, within the caller's connection and transaction.
            Const strINSERT As String = "INSERT INTO [Access]" & _
                        " ([fldAccessID], [fldAccessDescription], [fldAccessActive])" & _
                        " VALUES (@fldAccessID, @fldAccessDescription, @fldAccessActive)"

            Using cmdInsert As New SqlCommand(strINSERT, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 30

                'fill in parameters
                cmdInsert.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = strfldAccessDescription
                If blnfldAccessActive Is Nothing Then
                    cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = blnfldAccessActive
                End If

                'Execute the insert
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Insert: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="drRow">
    '''   The Access
    '''   row. 
    ''' </param>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrAccess)

        Try
            Const strINSERT As String = "INSERT INTO [Access]" & _
                        " ([fldAccessDescription], [fldAccessActive])" & _
                        " VALUES (@fldAccessDescription, @fldAccessActive)"


            ' The insert joins the caller's transaction, and the row's ID is only final once the
            ' caller commits.
            Using cmdInsert As New SqlCommand(strINSERT, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 30

                'fill in parameters
                cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldAccessDescription)
                cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = drRow(FieldNamefldAccessActive)

                'Execute the insert
                cmdInsert.ExecuteNonQuery()
            End Using

            'Retrieve the auto-generated ID
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The same transaction is required here as on the insert command; otherwise
                ' SqlClient refuses this query while the transaction is pending.
                cmdIdentity.CommandTimeout = 30
                drRow(FieldNamefldAccessID) = cmdIdentity.ExecuteScalar()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.InsertAutoKeys: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Inserts a new record in the Access_ table.
    ''' </summary>
    ''' <param name="drRow">
    '''   The Access
    '''   row. 
    ''' </param>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrAccess)

        Try
            Const strINSERT As String = "INSERT INTO [Access]" & _
                        " ([fldAccessID], [fldAccessDescription], [fldAccessActive])" & _
                        " VALUES (@fldAccessID, @fldAccessDescription, @fldAccessActive)"


            ' This runs inside the caller's transaction. The explicit ID from the row is inserted
            ' as given, and nothing is read back.
            Using cmdInsert As New SqlCommand(strINSERT, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 30

                'fill in parameters
                cmdInsert.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                cmdInsert.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldAccessDescription)
                cmdInsert.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = drRow(FieldNamefldAccessActive)

                'Execute the insert
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Insert: Error inserting record to table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Update Methods "

    ''' <summary>
    '''   Updates a record in the Access_ table.
    ''' </summary>
    ''' <param name="lngfldAccessID">
    '''   The value for the fldAccessID column.
    ''' </param>
    ''' <param name="strfldAccessDescription">
    '''   The new value for the fldAccessDescription column. Cannot be Nothing.
    ''' </param>
    ''' <param name="blnfldAccessActive">
    '''   The new value for the fldAccessActive column. Can be Nothing.
    ''' </param>
    Friend Shared Sub Update( _
            ByVal lngfldAccessID As Long, _
            ByVal strfldAccessDescription As String, _
            ByVal blnfldAccessActive As Boolean?)

        Try
            ' The row count from ExecuteNonQuery is not checked. An ID that matches no row updates
            ' nothing and raises no error.
            Const strUPDATE As String = "UPDATE [Access] SET [fldAccessDescription]" & _
                        " = @fldAccessDescription, [fldAccessActive] = @fldAccessActive WHERE [fldAccessID] = @fldAccessID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdUpdate As New SqlCommand(strUPDATE, scConnection)
                    cmdUpdate.CommandTimeout = 30

                    'Fill in the parameters
                    cmdUpdate.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                    ' Nothing in the description leaves the parameter unsupplied, so the update
                    ' fails rather than running.
                    cmdUpdate.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = strfldAccessDescription
                    If blnfldAccessActive Is Nothing Then
                        cmdUpdate.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = blnfldAccessActive
                    End If

                    'Execute the Update Command
                    cmdUpdate.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Update: Error updating record in table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Updates a record in the Access_ table.
    ''' </summary>
    ''' <param name="drRow">
    '''   The Access
    '''   row.
    ''' </param>
    Friend Shared Sub Update(drRow As clsDrAccess)

        Try
            Const strUPDATE As String = "UPDATE [Access] SET [fldAccessDescription]" & _
                        " = @fldAccessDescription, [fldAccessActive] = @fldAccessActive WHERE [fldAccessID] = @fldAccessID"

            ' This opens a private connection, like the scalar Update, so it runs outside any
            ' caller transaction.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdUpdate As New SqlCommand(strUPDATE, scConnection)
                    cmdUpdate.CommandTimeout = 30

                    'Fill in the parameters
                    cmdUpdate.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                    cmdUpdate.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldAccessDescription)
                    ' The row must hold fldAccessID. Its value only selects the record to change
                    ' and is never written.
                    cmdUpdate.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = drRow(FieldNamefldAccessActive)

                    'Execute the Update Command
                    cmdUpdate.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Update: Error updating record in table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Updates a record in the Access_ table.
    ''' </summary>
    ''' <param name="lngfldAccessID">
    '''   The value for the fldAccessID column.
    ''' </param>
    ''' <remarks>
    '''   This version of the Update allows you to set values for only a few fields, passing
    '''   in a list of SqlParameters for the fields you wish to update. The syntax is like this:
    ''' <code>
    ''' 
    '''clsDbAccess.Update( _
    '''         lngMyfldAccessID, _
    '''         New SqlClient.SqlParameter("@" &amp; clsDbAccess.FieldNamefldAccessDescription, strMyfldAccessDescription), _
    '''         New SqlClient.SqlParameter("@" &amp; clsDbAccess.FieldNamefldAccessActive, blnMyfldAccessActive))
    '''    
    ''' </code>
    '''   Note: if you use this function, be aware that there is no guarantee of the order that
    '''   update statements will be fired.
    ''' </remarks>
    Friend Shared Sub Update(ByVal lngfldAccessID As Long, ParamArray aspParams As SqlClient.SqlParameter())

        Const strLEADING_AT_SIGN_ASSERTION As String = "Parameter name missing leading '@'. Parameter: "

        Dim lstUpdateStatements As New List(Of String)
        Dim strUPDATE As String

        Try

            For Each spMy As SqlClient.SqlParameter In aspParams

                ' The assert only fires in debug builds. The check below enforces the same rule in
                ' release builds, before any SQL is built or a connection is opened.
                Debug.Assert(spMy.ParameterName.StartsWith("@"), strLEADING_AT_SIGN_ASSERTION & spMy.ParameterName)
                If Not spMy.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(strLEADING_AT_SIGN_ASSERTION & spMy.ParameterName)
                End If

                ' Each parameter name becomes one SET item, with its leading "@" removed to form
                ' the column name. For example, "@fldAccessActive" yields "[fldAccessActive] =
                ' @fldAccessActive". The name must therefore match a column of [Access] exactly,
                ' while the value itself is still sent as a parameter.
                lstUpdateStatements.Add("[" & spMy.ParameterName.TrimStart("@"c) & "] = " & spMy.ParameterName)
            Next
            ' With no parameters passed, the SET list is empty and the statement reads "UPDATE
            ' [Access] SET  WHERE ...". SQL Server rejects that, and the error arrives from
            ' ExecuteNonQuery wrapped in an ApplicationException. Naming the same column twice is
            ' also rejected by SQL Server.
            strUPDATE = "UPDATE [Access] SET " & _
                        String.Join(", ", lstUpdateStatements.ToArray()) & _
                        " WHERE [fldAccessID] = @fldAccessID"

            ' The connection opens only after the SET list is built and checked, so a bad
            ' parameter name costs no round trip.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdUpdate As New SqlCommand(strUPDATE, scConnection)
                    cmdUpdate.CommandTimeout = 30
                    ' This is added separately from aspParams, so the key in the WHERE clause is
                    ' always bound from lngfldAccessID with the BigInt type.
                    cmdUpdate.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                    ' The caller's SqlParameter objects are attached to this command as they are.
                    ' An instance already held by another command's parameter collection makes
                    ' AddRange throw.
                    cmdUpdate.Parameters.AddRange(aspParams)
                    'Execute the Update Command
                    cmdUpdate.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Update: Error updating record in table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Updates a record in the Access_ table.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection to be used in the database operation.
    ''' </param>
    ''' <param name="lngfldAccessID">
    '''   The value for the fldAccessID column.
    ''' </param>
    ''' <param name="strfldAccessDescription">
    '''   The new value for the fldAccessDescription column. Cannot be Nothing.
    ''' </param>
    ''' <param name="blnfldAccessActive">
    '''   The new value for the fldAccessActive column. Can be Nothing.
    ''' </param>
    Friend Shared Sub Update( _
                scConnection As SqlConnection, _
            ByVal lngfldAccessID As Long, _
            ByVal strfldAccessDescription As String, _
            ByVal blnfldAccessActive As Boolean?)

        Try
            ' This runs on the caller's open connection with no transaction. If that connection
            ' has a pending local transaction, SqlClient refuses the command.
            Const strUPDATE As String = "UPDATE [Access] SET [fldAccessDescription]" & _
                        " = @fldAccessDescription, [fldAccessActive] = @fldAccessActive WHERE [fldAccessID] = @fldAccessID"

            Using cmdUpdate As New SqlCommand(strUPDATE, scConnection)
                cmdUpdate.CommandTimeout = 30

                'Fill in the parameters
                cmdUpdate.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                cmdUpdate.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = strfldAccessDescription
                If blnfldAccessActive Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = blnfldAccessActive
                End If

                'Execute the Update Command
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Update: Error updating record in table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Updates a record in the Access_ table.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection to be used in the database operation.
    ''' </param>
    ''' <param name="drRow">
    '''   The Access
    '''   row. 
    ''' </param>
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrAccess)

        Try
            ' The caller owns scConnection, which must be open; it is left open when this returns.
            Const strUPDATE As String = "UPDATE [Access] SET [fldAccessDescription]" & _
                        " = @fldAccessDescription, [fldAccessActive] = @fldAccessActive WHERE [fldAccessID] = @fldAccessID"


            Using cmdUpdate As New SqlCommand(strUPDATE, scConnection)
                cmdUpdate.CommandTimeout = 30

                'Fill in the parameters
                cmdUpdate.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                cmdUpdate.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldAccessDescription)
                cmdUpdate.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = drRow(FieldNamefldAccessActive)

                'Execute the Update Command
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Update: Error updating record in table """ & "Access" & """: " & ex.Message, ex)
        End Try
    End Sub

#End Region


End Class
