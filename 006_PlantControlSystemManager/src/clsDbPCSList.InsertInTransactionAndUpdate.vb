' Writes rows of the PCSList table in SQL Server through parameterised INSERT and UPDATE
' statements. The Insert overloads run on a connection and transaction the caller supplies and has
' already opened, so that caller can commit or roll back several inserts together. The Update
' overloads open their own connection from modGlobals.Connection.PcsConnectionString and so run
' outside any caller transaction. Values arrive either as separate typed arguments, where Nothing
' becomes DBNull, or as a clsDrPCSList row read through the class's FieldName constants. Each
' method wraps failures in an ApplicationException that keeps the original as its inner exception,
' but lets ThreadAbortException pass through unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPCSList
#Region "Constant Field Name"

#End Region ' Constant Field Name

#Region "Insert"
    ''' <summary>
    ''' Insert a record into table "PCSList"
    ''' </summary>
    ''' <param name="scConnection">Sql connection to be used for database execution</param>
    ''' <param name="stTransaction">Sql transaction to be used for database execution</param>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal dblfldProducerID As Double?, ByVal strfldProducerCode As String, ByVal strfldProducerName As String, ByVal strfldProducerAddress As String, ByVal strfldProducerCity As String, ByVal strfldProducerState As String, ByVal strfldProcucerPostcode As String, ByVal strfldProducerTel As String, ByVal strfldProducerFax As String, ByVal strfldPRoducerEmail As String, ByVal strfldProducerWeb As String, ByVal strfldProducerContact1 As String, ByVal strfldProducerContact2 As String, ByVal blnfldProducerActive As Boolean, ByVal strfldProducerABN As String, ByVal strfldProducerAttacheCode As String)

        ' All sixteen columns are sent, including fldProducerID, so the row's key value is
        ' whatever the caller passes. This method never opens scConnection, so the caller must
        ' open it before calling; a closed connection makes ExecuteNonQuery throw, and the catch
        ' below wraps that error.
        Try
            ' The column list and the VALUES list pair up by position, so adding or renaming a
            ' column means changing both lists and the matching Parameters.Add below. Keep
            ' fldProcucerPostcode and fldPRoducerEmail spelled exactly as written in all three
            ' places.
            Dim strSqlCmd As String = "INSERT INTO [PCSList] ([fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode]) VALUES (@fldProducerID, @fldProducerCode, @fldProducerName, @fldProducerAddress, @fldProducerCity, @fldProducerState, @fldProcucerPostcode, @fldProducerTel, @fldProducerFax, @fldPRoducerEmail, @fldProducerWeb, @fldProducerContact1, @fldProducerContact2, @fldProducerActive, @fldProducerABN, @fldProducerAttacheCode)"

            ' Passing stTransaction puts the command in the caller's transaction. While the
            ' connection has a pending local transaction, SqlCommand refuses to run without it, so
            ' the connection and transaction arguments must belong together.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)
                ' Each execution may run for at most 30 seconds before SqlClient raises a timeout,
                ' which the general catch then wraps.
                cmdToExecute.CommandTimeout = 30

                ' A Double? without a value becomes DBNull, so the column receives NULL. With a
                ' value such as 17.0, the Float parameter carries 17.0.
                If Not dblfldProducerID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = dblfldProducerID
                End If

                ' Every string argument follows the same rule: only Nothing maps to NULL, and any
                ' other string is stored as passed. NVarChar is given no size, so SqlClient
                ' derives it from each value's length.
                If strfldProducerCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = strfldProducerCode
                End If

                If strfldProducerName Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = strfldProducerName
                End If

                If strfldProducerAddress Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = strfldProducerAddress
                End If

                If strfldProducerCity Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = strfldProducerCity
                End If

                If strfldProducerState Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = strfldProducerState
                End If

                If strfldProcucerPostcode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = strfldProcucerPostcode
                End If

                If strfldProducerTel Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = strfldProducerTel
                End If

                If strfldProducerFax Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = strfldProducerFax
                End If

                If strfldPRoducerEmail Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = strfldPRoducerEmail
                End If

                If strfldProducerWeb Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = strfldProducerWeb
                End If

                If strfldProducerContact1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = strfldProducerContact1
                End If

                If strfldProducerContact2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = strfldProducerContact2
                End If

                ' fldProducerActive arrives as a non-nullable Boolean, so this column always
                ' receives a bit, 1 for True or 0 for False, and never NULL.
                cmdToExecute.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive

                If strfldProducerABN Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = strfldProducerABN
                End If

                If strfldProducerAttacheCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = strfldProducerAttacheCode
                End If


                ' The returned row count is ignored, so success means only that the server raised
                ' no error.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing with a bare Throw keeps the stack trace and stops the general handler
            ' below from wrapping a thread abort as a database error.
            Throw

        Catch ex As Exception
            ' Any other failure is rewrapped with the method name and the server's message. The
            ' original stays as InnerException, so callers can still inspect the SqlException.
            Throw New ApplicationException("clsDbPCSList.Insert: Error inserting record to table ""PCSList"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Insert a record into table "PCSList"
    ''' </summary>
    ''' <param name="scConnection">Sql connection to be used for database execution</param>
    ''' <param name="stTransaction">Sql transaction to be used for database execution</param>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, drRow As clsDbPCSList.clsDrPCSList)

        ' Uses the same statement and the same caller-owned connection and transaction as Insert.
        ' Here every value is read from drRow through the class's FieldName constants and passed
        ' on without any Nothing check.
        Try
            Dim strSqlCmd As String = "INSERT INTO [PCSList] ([fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode]) VALUES (@fldProducerID, @fldProducerCode, @fldProducerName, @fldProducerAddress, @fldProducerCity, @fldProducerState, @fldProcucerPostcode, @fldProducerTel, @fldProducerFax, @fldPRoducerEmail, @fldProducerWeb, @fldProducerContact1, @fldProducerContact2, @fldProducerActive, @fldProducerABN, @fldProducerAttacheCode)"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                ' drRow.Item must give DBNull.Value rather than Nothing for an empty column. A
                ' parameter whose Value is Nothing counts as not supplied, and the INSERT then
                ' fails with a missing-parameter error.
                cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerID)

                cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerCode)

                cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerName)

                cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerAddress)

                cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerCity)

                cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerState)

                cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProcucerPostcode)

                cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerTel)

                cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerFax)

                cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldPRoducerEmail)

                cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerWeb)

                cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerContact1)

                cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerContact2)

                ' The Bit parameter takes whatever the row holds. Unlike the typed Insert, this
                ' path writes NULL to fldProducerActive when the row holds DBNull.
                cmdToExecute.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerActive)

                cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerABN)

                cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerAttacheCode)


                ' As in Insert, the affected-row count is discarded.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message carries the same prefix as the typed Insert's, so the InnerException and
            ' stack trace are what show which overload failed.
            Throw New ApplicationException("clsDbPCSList.Insert: Error inserting record to table ""PCSList"": " & ex.Message, ex)

        End Try

    End Sub
#End Region ' Insert

#Region "Update"
    ''' <summary>
    ''' Update the records in table "PCSList"
    ''' </summary>
    Friend Shared Sub Update(ByVal dblfldProducerID As Double?, ByVal strfldProducerCode As String, ByVal strfldProducerName As String, ByVal strfldProducerAddress As String, ByVal strfldProducerCity As String, ByVal strfldProducerState As String, ByVal strfldProcucerPostcode As String, ByVal strfldProducerTel As String, ByVal strfldProducerFax As String, ByVal strfldPRoducerEmail As String, ByVal strfldProducerWeb As String, ByVal strfldProducerContact1 As String, ByVal strfldProducerContact2 As String, ByVal blnfldProducerActive As Boolean, ByVal strfldProducerABN As String, ByVal strfldProducerAttacheCode As String)

        ' Update takes no connection or transaction and opens its own. The change therefore
        ' commits on its own and is not rolled back with any transaction the caller holds.
        Try
            ' fldProducerID is both the WHERE key and a SET target bound to the same parameter, so
            ' the ID itself never changes. Passing 42 rewrites every other column of each row
            ' whose ID is 42 and leaves 42 in place. Every column is overwritten, so a Nothing
            ' argument clears that column to NULL rather than leaving it as it was.
            Dim strSqlCmd As String = "UPDATE [PCSList] SET [fldProducerID] = @fldProducerID, " & _
              "[fldProducerCode] = @fldProducerCode, " & _
              "[fldProducerName] = @fldProducerName, " & _
              "[fldProducerAddress] = @fldProducerAddress, " & _
              "[fldProducerCity] = @fldProducerCity, " & _
              "[fldProducerState] = @fldProducerState, " & _
              "[fldProcucerPostcode] = @fldProcucerPostcode, " & _
              "[fldProducerTel] = @fldProducerTel, " & _
              "[fldProducerFax] = @fldProducerFax, " & _
              "[fldPRoducerEmail] = @fldPRoducerEmail, " & _
              "[fldProducerWeb] = @fldProducerWeb, " & _
              "[fldProducerContact1] = @fldProducerContact1, " & _
              "[fldProducerContact2] = @fldProducerContact2, " & _
              "[fldProducerActive] = @fldProducerActive, " & _
              "[fldProducerABN] = @fldProducerABN, " & _
              "[fldProducerAttacheCode] = @fldProducerAttacheCode " & _
              "WHERE [fldProducerID] = @fldProducerID"

            ' The connection lives only for this one statement, and Using disposes it even when
            ' execution throws.
            Using cnToExecute As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnToExecute.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCmd, cnToExecute)
                    cmdToExecute.CommandTimeout = 30

                    ' When dblfldProducerID has no value, @fldProducerID is NULL. With ANSI_NULLS
                    ' on, the SqlClient default, the WHERE test then matches no row, so nothing is
                    ' updated and the call still returns without error.
                    If Not dblfldProducerID.HasValue Then
                        cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = dblfldProducerID
                    End If

                    ' Strings follow the same rule as in Insert: Nothing becomes NULL, which here
                    ' overwrites any value already stored in that column.
                    If strfldProducerCode Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = strfldProducerCode
                    End If

                    If strfldProducerName Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = strfldProducerName
                    End If

                    If strfldProducerAddress Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = strfldProducerAddress
                    End If

                    If strfldProducerCity Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = strfldProducerCity
                    End If

                    If strfldProducerState Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = strfldProducerState
                    End If

                    If strfldProcucerPostcode Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = strfldProcucerPostcode
                    End If

                    If strfldProducerTel Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = strfldProducerTel
                    End If

                    If strfldProducerFax Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = strfldProducerFax
                    End If

                    If strfldPRoducerEmail Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = strfldPRoducerEmail
                    End If

                    If strfldProducerWeb Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = strfldProducerWeb
                    End If

                    If strfldProducerContact1 Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = strfldProducerContact1
                    End If

                    If strfldProducerContact2 Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = strfldProducerContact2
                    End If

                    ' The Boolean always writes a bit, so this overload has no way to leave
                    ' fldProducerActive unchanged.
                    cmdToExecute.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive

                    If strfldProducerABN Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = strfldProducerABN
                    End If

                    If strfldProducerAttacheCode Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = strfldProducerAttacheCode
                    End If


                    ' The affected-row count is discarded, so a key that matches no row cannot be
                    ' told apart from a successful update.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Close runs explicitly on the success path; when an exception occurs, the Using
                ' block's disposal closes the connection instead.
                cnToExecute.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures, including the 30-second timeout, are rewrapped with the Update prefix,
            ' with the original kept as InnerException.
            Throw New ApplicationException("clsDbPCSList.Update: Error updating record in table ""PCSList"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Update the records in table "PCSList"
    ''' </summary>
    Friend Shared Sub Update(drRow As clsDbPCSList.clsDrPCSList)

        ' Runs the same UPDATE as the typed overload, but every value, including the key used in
        ' WHERE, comes straight from drRow. The row must therefore carry the ID of the record to
        ' change.
        Try
            Dim strSqlCmd As String = "UPDATE [PCSList] SET [fldProducerID] = @fldProducerID, " & _
              "[fldProducerCode] = @fldProducerCode, " & _
              "[fldProducerName] = @fldProducerName, " & _
              "[fldProducerAddress] = @fldProducerAddress, " & _
              "[fldProducerCity] = @fldProducerCity, " & _
              "[fldProducerState] = @fldProducerState, " & _
              "[fldProcucerPostcode] = @fldProcucerPostcode, " & _
              "[fldProducerTel] = @fldProducerTel, " & _
              "[fldProducerFax] = @fldProducerFax, " & _
              "[fldPRoducerEmail] = @fldPRoducerEmail, " & _
              "[fldProducerWeb] = @fldProducerWeb, " & _
              "[fldProducerContact1] = @fldProducerContact1, " & _
              "[fldProducerContact2] = @fldProducerContact2, " & _
              "[fldProducerActive] = @fldProducerActive, " & _
              "[fldProducerABN] = @fldProducerABN, " & _
              "[fldProducerAttacheCode] = @fldProducerAttacheCode " & _
              "WHERE [fldProducerID] = @fldProducerID"

            Using cnToExecute As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnToExecute.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCmd, cnToExecute)
                    cmdToExecute.CommandTimeout = 30

                    ' @fldProducerID feeds both SET and WHERE, so the row's ID value picks the
                    ' target. As in InsertManualKeys, Item must return DBNull.Value and not
                    ' Nothing for empty columns, or the parameter counts as not supplied.
                    cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerID)

                    cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerCode)

                    cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerName)

                    cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerAddress)

                    cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerCity)

                    cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerState)

                    cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProcucerPostcode)

                    cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerTel)

                    cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerFax)

                    cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldPRoducerEmail)

                    cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerWeb)

                    cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerContact1)

                    cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerContact2)

                    ' Because the bit value comes from the row, DBNull here writes NULL, which the
                    ' typed overload cannot do.
                    cmdToExecute.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerActive)

                    cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerABN)

                    cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = drRow.Item(clsDbPCSList.FieldNamefldProducerAttacheCode)


                    ' No row count is checked, so an ID matching no record leaves the table
                    ' untouched without raising an error.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Same explicit Close as the typed overload; the Using block covers the error
                ' path.
                cnToExecute.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Passed on as is, so a thread abort is never reported as a database error.
            Throw

        Catch ex As Exception
            ' Uses the same message as the typed Update, so the InnerException is what identifies
            ' the cause.
            Throw New ApplicationException("clsDbPCSList.Update: Error updating record in table ""PCSList"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Builds the SET clause from the names of the supplied parameters: each name without its
    ''' leading '@' becomes the column. The statement has no WHERE clause, so the listed columns are
    ''' set on every row in PCSList. Columns that are not passed keep their values.
    ''' </summary>
    Friend Shared Sub Update(ParamArray aspParams As SqlParameter())

        ' The command text is built in the loop below before any connection is opened, so a bad
        ' parameter name fails without touching the database.
        Dim strSqlCmd As String
        ' Collects one "column = parameter" fragment per parameter, in the order the caller passed
        ' them.
        Dim strFieldNames As New List(Of String)

        Try
            ' An empty ParamArray leaves the list empty and yields "UPDATE [PCSList] SET ". The
            ' server rejects that statement, and its error arrives wrapped as an
            ' ApplicationException.
            For Each pParam As SqlParameter In aspParams
                ' The leading '@' is required because the same name serves as the column name and
                ' as the placeholder. The ApplicationException thrown here is caught by the
                ' handler below and wrapped a second time with the Update prefix.
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If

                ' TrimStart strips every leading '@' and the rest is used inside brackets as the
                ' column name. Each parameter name must therefore match a PCSList column exactly,
                ' or the server reports an invalid column.
                strFieldNames.Add("[" & pParam.ParameterName.TrimStart("@"c) & "] = " & pParam.ParameterName)
            Next
            ' Parameters "@fldProducerActive" and "@fldProducerCity" give "UPDATE [PCSList] SET
            ' [fldProducerActive] = @fldProducerActive, [fldProducerCity] = @fldProducerCity".
            strSqlCmd = "UPDATE [PCSList] SET " & String.Join(", ", strFieldNames.ToArray) & ""

            ' Like the other Update overloads, this one opens its own connection, so the change
            ' runs outside any caller transaction.
            Using cnToExecute As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnToExecute.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCmd, cnToExecute)
                    cmdToExecute.CommandTimeout = 30

                    ' AddRange attaches the caller's own SqlParameter objects, whose SqlDbType and
                    ' Value are used as given, and a Value of Nothing counts as not supplied. A
                    ' SqlParameter stays attached to this command's collection, so each call needs
                    ' new parameter objects rather than ones already added elsewhere.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' With no WHERE clause, every row in the table is affected; the count is
                    ' discarded as in the other methods.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Explicit Close on success; on failure the Using block's disposal closes the
                ' connection.
                cnToExecute.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are passed on unwrapped, as in the other methods.
            Throw

        Catch ex As Exception
            ' This also wraps the missing-'@' exception, so its text appears after the Update
            ' prefix.
            Throw New ApplicationException("clsDbPCSList.Update: Error updating record in table ""PCSList"": " & ex.Message, ex)

        End Try

    End Sub
#End Region ' Update

End Class
