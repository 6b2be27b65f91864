' Inserts one row into the SQL Server table Supplier with a fifteen-column parameterized INSERT,
' offered as six overloads that differ in two ways: whether values come as separate arguments
' (Insert) or are read from a clsDrSupplier row by column name (InsertManualKeys), and who owns
' the connection. The connection is either opened and disposed inside the call from
' Connection.PcsConnectionString, supplied already open by the caller, or supplied together with a
' caller transaction that the caller later commits or rolls back. The paired FieldName and
' FieldType constants record each column's name and SqlDbType, and the row overloads use the name
' constants as lookup keys. Every overload lets ThreadAbortException pass unchanged and wraps any
' other failure in an ApplicationException that keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbSupplier

    ''' <summary>
    ''' Column names, spelled exactly as in the SQL text below; the InsertManualKeys overloads use
    ''' them as keys into drRow, so renaming a column means changing the constant, the bracketed
    ''' column and the @ placeholder together.
    ''' </summary>
    Public Const FieldNamefldSupplierCode As String = "fldSupplierCode"
    ''' <summary>
    ''' The type constants mirror the SqlDbType passed to Parameters.Add, but the methods below pass
    ''' SqlDbType literals rather than these constants, so a type change has to be made in both
    ''' places.
    ''' </summary>
    Public Const FieldTypefldSupplierCode As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierName As String = "fldSupplierName"
    Public Const FieldTypefldSupplierName As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierAddress As String = "fldSupplierAddress"
    Public Const FieldTypefldSupplierAddress As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierCity As String = "fldSupplierCity"
    Public Const FieldTypefldSupplierCity As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierPostCode As String = "fldSupplierPostCode"
    Public Const FieldTypefldSupplierPostCode As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierTel As String = "fldSupplierTel"
    Public Const FieldTypefldSupplierTel As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierFax As String = "fldSupplierFax"
    Public Const FieldTypefldSupplierFax As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierEmail As String = "fldSupplierEmail"
    ''' <summary>
    ''' Email is NVarChar, unlike most text columns here, so its parameter carries Unicode text;
    ''' values sent through the VarChar parameters are converted to the server's code page instead.
    ''' </summary>
    Public Const FieldTypefldSupplierEmail As System.Data.SqlDbType = SqlDbType.NVarChar

    Public Const FieldNamefldSupplierWeb As String = "fldSupplierWeb"
    Public Const FieldTypefldSupplierWeb As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierABN As String = "fldSupplierABN"
    Public Const FieldTypefldSupplierABN As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierContact1 As String = "fldSupplierContact1"
    Public Const FieldTypefldSupplierContact1 As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierContact2 As String = "fldSupplierContact2"
    Public Const FieldTypefldSupplierContact2 As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierActive As String = "fldSupplierActive"
    ''' <summary>
    ''' The only non-text column: a Boolean argument is sent as Bit, so True is stored as 1 and
    ''' False as 0.
    ''' </summary>
    Public Const FieldTypefldSupplierActive As System.Data.SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldSupplierState As String = "fldSupplierState"
    Public Const FieldTypefldSupplierState As System.Data.SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldSupplierTerms As String = "fldSupplierTerms"
    ''' <summary>
    ''' Terms is the second NVarChar column and the only one whose Nothing argument the Insert
    ''' overloads turn into a database NULL.
    ''' </summary>
    Public Const FieldTypefldSupplierTerms As System.Data.SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Opens its own connection, binds each argument to the placeholder of the same name and runs
    ''' the INSERT once, with no transaction. Only Terms gets the Nothing-to-DBNull mapping; for the
    ''' other string arguments Nothing stays as the parameter value, which SqlClient reports as a
    ''' parameter that was not supplied, so storing NULL in those columns goes through the row
    ''' overloads.
    ''' </summary>
    Friend Shared Sub Insert(ByVal strfldSupplierCode As String, ByVal strfldSupplierName As String, ByVal strfldSupplierAddress As String, ByVal strfldSupplierCity As String, ByVal strfldSupplierPostCode As String, ByVal strfldSupplierTel As String, ByVal strfldSupplierFax As String, ByVal strfldSupplierEmail As String, ByVal strfldSupplierWeb As String, ByVal strfldSupplierABN As String, ByVal strfldSupplierContact1 As String, ByVal strfldSupplierContact2 As String, ByVal blnfldSupplierActive As Boolean, ByVal strfldSupplierState As String, ByVal strfldSupplierTerms As String)

        Try

            ' The column list and the VALUES placeholders are in the same order, fifteen each; the
            ' statement returns nothing that is read back.
            Const cmdText As String = "INSERT INTO [Supplier] ([fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms]) VALUES (@fldSupplierCode, @fldSupplierName, @fldSupplierAddress, @fldSupplierCity, @fldSupplierPostCode, @fldSupplierTel, @fldSupplierFax, @fldSupplierEmail, @fldSupplierWeb, @fldSupplierABN, @fldSupplierContact1, @fldSupplierContact2, @fldSupplierActive, @fldSupplierState, @fldSupplierTerms)"
            ' A new connection per call, released by Using even when the INSERT throws, so nothing
            ' stays open after an exception.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(cmdText, scConnection)
                    ' Thirty seconds, after which the command fails with a timeout SqlException
                    ' that the outer Catch wraps.
                    scCommand.CommandTimeout = 30
                    ' The SqlDbType is given explicitly so SqlClient does not infer NVarChar from
                    ' the String argument; each name must match a placeholder in cmdText or the
                    ' server reports it missing.
                    scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode
                    scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = strfldSupplierName
                    scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = strfldSupplierAddress
                    scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = strfldSupplierCity
                    scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = strfldSupplierPostCode
                    scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = strfldSupplierTel
                    scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = strfldSupplierFax
                    scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = strfldSupplierEmail
                    scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = strfldSupplierWeb
                    scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = strfldSupplierABN
                    scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = strfldSupplierContact1
                    scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = strfldSupplierContact2
                    scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = blnfldSupplierActive
                    scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = strfldSupplierState
                    ' Nothing becomes DBNull so the column is stored as NULL; any other string,
                    ' including an empty one, is stored as given.
                    If strfldSupplierTerms Is Nothing Then
                        scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = strfldSupplierTerms
                    End If


                    ' The returned row count is discarded; a constraint violation or type
                    ' conversion error raises a SqlException here, which the Catch below wraps.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Closing explicitly before End Using returns the connection to the pool as soon
                ' as the insert completes; the later Dispose of an already closed connection does
                ' no further work.
                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Rethrown unchanged so a thread abort is not turned into an ApplicationException and
            ' keeps its original stack.
            Throw

        Catch Ex As Exception
            ' The wrapper adds the method and table to the message and keeps the SqlException as
            ' InnerException, so callers can still inspect its error number.
            Throw New System.ApplicationException("clsDbSupplier.Insert: Error inserting record to table ""Supplier"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same INSERT on its own connection, but every value is read from drRow by the column-name
    ''' constants and passed as is, so a DBNull in the row is inserted as NULL in any column without
    ''' special handling.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrSupplier)

        Try

            Const cmdText As String = "INSERT INTO [Supplier] ([fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms]) VALUES (@fldSupplierCode, @fldSupplierName, @fldSupplierAddress, @fldSupplierCity, @fldSupplierPostCode, @fldSupplierTel, @fldSupplierFax, @fldSupplierEmail, @fldSupplierWeb, @fldSupplierABN, @fldSupplierContact1, @fldSupplierContact2, @fldSupplierActive, @fldSupplierState, @fldSupplierTerms)"
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(cmdText, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCode)
                    scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierName)
                    scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierAddress)
                    scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCity)
                    scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierPostCode)
                    scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierTel)
                    scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierFax)
                    scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierEmail)
                    scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierWeb)
                    scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierABN)
                    scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact1)
                    scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact2)
                    ' Whatever object the row holds is assigned; SqlClient converts it to Bit when
                    ' the command executes, so a value it cannot convert fails there rather than
                    ' on this line.
                    scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = drRow(FieldNamefldSupplierActive)
                    scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierState)
                    ' No Nothing check here: the row's value goes straight to the parameter,
                    ' unlike the Nothing test in the argument overloads.
                    scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierTerms)


                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception
            ' The message names Insert here too, so a logged message does not show which of the
            ' two methods failed; the InnerException does carry the details.
            Throw New System.ApplicationException("clsDbSupplier.Insert: Error inserting record to table ""Supplier"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open because ExecuteNonQuery throws
    ''' InvalidOperationException on a closed one; it is neither opened, closed nor disposed here,
    ''' so one connection can serve many inserts.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strfldSupplierCode As String, ByVal strfldSupplierName As String, ByVal strfldSupplierAddress As String, ByVal strfldSupplierCity As String, ByVal strfldSupplierPostCode As String, ByVal strfldSupplierTel As String, ByVal strfldSupplierFax As String, ByVal strfldSupplierEmail As String, ByVal strfldSupplierWeb As String, ByVal strfldSupplierABN As String, ByVal strfldSupplierContact1 As String, ByVal strfldSupplierContact2 As String, ByVal blnfldSupplierActive As Boolean, ByVal strfldSupplierState As String, ByVal strfldSupplierTerms As String)

        Try

            Const cmdText As String = "INSERT INTO [Supplier] ([fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms]) VALUES (@fldSupplierCode, @fldSupplierName, @fldSupplierAddress, @fldSupplierCity, @fldSupplierPostCode, @fldSupplierTel, @fldSupplierFax, @fldSupplierEmail, @fldSupplierWeb, @fldSupplierABN, @fldSupplierContact1, @fldSupplierContact2, @fldSupplierActive, @fldSupplierState, @fldSupplierTerms)"
            ' Only the command is disposed by this Using; the connection stays open for the
            ' caller.
            Using scCommand As New SqlClient.SqlCommand(cmdText, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode
                scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = strfldSupplierName
                scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = strfldSupplierAddress
                scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = strfldSupplierCity
                scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = strfldSupplierPostCode
                scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = strfldSupplierTel
                scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = strfldSupplierFax
                scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = strfldSupplierEmail
                scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = strfldSupplierWeb
                scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = strfldSupplierABN
                scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = strfldSupplierContact1
                scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = strfldSupplierContact2
                scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = blnfldSupplierActive
                scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = strfldSupplierState
                ' Same mapping as the first overload: Nothing is stored as NULL, any other string
                ' as given.
                If strfldSupplierTerms Is Nothing Then
                    scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = strfldSupplierTerms
                End If


                ' If the caller's connection has a pending local transaction, SqlClient refuses to
                ' run this command without it and throws InvalidOperationException; the
                ' transaction overload below covers that case.
                scCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception
            ' Wrapped the same way; the caller's connection remains open and is the caller's to
            ' close.
            Throw New System.ApplicationException("clsDbSupplier.Insert: Error inserting record to table ""Supplier"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert on the caller's open connection: values are read from drRow by column name
    ''' as in the first InsertManualKeys, and connection lifetime stays with the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal drRow As clsDrSupplier)

        Try

            Const cmdText As String = "INSERT INTO [Supplier] ([fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms]) VALUES (@fldSupplierCode, @fldSupplierName, @fldSupplierAddress, @fldSupplierCity, @fldSupplierPostCode, @fldSupplierTel, @fldSupplierFax, @fldSupplierEmail, @fldSupplierWeb, @fldSupplierABN, @fldSupplierContact1, @fldSupplierContact2, @fldSupplierActive, @fldSupplierState, @fldSupplierTerms)"
            Using scCommand As New SqlClient.SqlCommand(cmdText, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCode)
                scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierName)
                scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierAddress)
                scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCity)
                scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierPostCode)
                scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierTel)
                scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierFax)
                scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierEmail)
                scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierWeb)
                scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierABN)
                scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact1)
                scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact2)
                scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = drRow(FieldNamefldSupplierActive)
                scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierState)
                ' Passed without a Nothing test, as in the other row overloads.
                scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierTerms)


                scCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception
            ' The caller's connection is left open after a failure as well as after success.
            Throw New System.ApplicationException("clsDbSupplier.Insert: Error inserting record to table ""Supplier"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enlists the INSERT in the caller's transaction: the row becomes permanent only when the
    ''' caller commits, and a rollback removes it. A failure here is wrapped and rethrown without
    ''' rolling back, so the caller decides whether to retry, continue or roll back the whole unit.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldSupplierCode As String, ByVal strfldSupplierName As String, ByVal strfldSupplierAddress As String, ByVal strfldSupplierCity As String, ByVal strfldSupplierPostCode As String, ByVal strfldSupplierTel As String, ByVal strfldSupplierFax As String, ByVal strfldSupplierEmail As String, ByVal strfldSupplierWeb As String, ByVal strfldSupplierABN As String, ByVal strfldSupplierContact1 As String, ByVal strfldSupplierContact2 As String, ByVal blnfldSupplierActive As Boolean, ByVal strfldSupplierState As String, ByVal strfldSupplierTerms As String)

        Try

            Const cmdText As String = "INSERT INTO [Supplier] ([fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms]) VALUES (@fldSupplierCode, @fldSupplierName, @fldSupplierAddress, @fldSupplierCity, @fldSupplierPostCode, @fldSupplierTel, @fldSupplierFax, @fldSupplierEmail, @fldSupplierWeb, @fldSupplierABN, @fldSupplierContact1, @fldSupplierContact2, @fldSupplierActive, @fldSupplierState, @fldSupplierTerms)"
            ' The transaction passed as the third argument has to belong to scConnection;
            ' SqlClient throws InvalidOperationException when the command runs if it belongs to
            ' another connection.
            Using scCommand As New SqlClient.SqlCommand(cmdText, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode
                scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = strfldSupplierName
                scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = strfldSupplierAddress
                scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = strfldSupplierCity
                scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = strfldSupplierPostCode
                scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = strfldSupplierTel
                scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = strfldSupplierFax
                scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = strfldSupplierEmail
                scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = strfldSupplierWeb
                scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = strfldSupplierABN
                scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = strfldSupplierContact1
                scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = strfldSupplierContact2
                scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = blnfldSupplierActive
                scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = strfldSupplierState
                ' Same Nothing-to-DBNull mapping as the other argument overloads.
                If strfldSupplierTerms Is Nothing Then
                    scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = strfldSupplierTerms
                End If


                ' Runs inside the transaction, so other sessions may be blocked on or kept from
                ' seeing this row until the caller commits or rolls back, depending on their
                ' isolation level.
                scCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception
            ' The transaction is still open after this exception; SQL Server may already have
            ' rolled it back for severe errors, which the caller can detect when committing.
            Throw New System.ApplicationException("clsDbSupplier.Insert: Error inserting record to table ""Supplier"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction, combining the column-name lookup of the
    ''' row overloads with the commit and rollback rules of the transactional Insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrSupplier)

        Try

            Const cmdText As String = "INSERT INTO [Supplier] ([fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms]) VALUES (@fldSupplierCode, @fldSupplierName, @fldSupplierAddress, @fldSupplierCity, @fldSupplierPostCode, @fldSupplierTel, @fldSupplierFax, @fldSupplierEmail, @fldSupplierWeb, @fldSupplierABN, @fldSupplierContact1, @fldSupplierContact2, @fldSupplierActive, @fldSupplierState, @fldSupplierTerms)"
            ' Command bound to both the caller's connection and transaction; neither is closed,
            ' committed or disposed here.
            Using scCommand As New SqlClient.SqlCommand(cmdText, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCode)
                scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierName)
                scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierAddress)
                scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCity)
                scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierPostCode)
                scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierTel)
                scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierFax)
                scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierEmail)
                scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierWeb)
                scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierABN)
                scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact1)
                scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact2)
                scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = drRow(FieldNamefldSupplierActive)
                scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierState)
                ' Row value passed unchanged, so a DBNull in the row stores NULL in Terms within
                ' the transaction.
                scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierTerms)


                ' Executes under the caller's transaction; the inserted row is undone if the
                ' caller rolls back.
                scCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception
            ' As in the other overloads, the message names Insert and the original exception
            ' travels as InnerException; the transaction is left for the caller to finish.
            Throw New System.ApplicationException("clsDbSupplier.Insert: Error inserting record to table ""Supplier"": " + Ex.Message, Ex)
        End Try
    End Sub


End Class
