' Writes rows into the CustomerOEMProduct table through six Insert overloads that all run the same
' eleven-column parameterized INSERT statement. The overloads differ in two ways. Values arrive
' either as separate typed arguments or are read from a clsDrCustomerOEMProduct row by the
' column-name constants below. The method either opens its own connection, uses a caller's open
' connection, or uses a caller's connection together with a transaction. No overload returns a
' value, and any failure other than a thread abort is rethrown as an ApplicationException that
' carries the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomerOEMProduct

#Region " Field Information "

    ''' <summary>
    ''' Each column has a name constant and a type constant. The row-based overloads use the name
    ''' constants as keys into drRow.Item, so each name must match both the column the row object
    ''' exposes and the column in the INSERT text.
    ''' </summary>
    Public Const FieldNamefldCustomerOEMID As String = "fldCustomerOEMID"
    ''' <summary>
    ''' The type constants record the SqlDbType for each column, but the Insert methods pass literal
    ''' SqlDbType values rather than these constants, so a column type change has to be made both
    ''' here and in every matching Parameters.Add call below.
    ''' </summary>
    Public Const FieldTypefldCustomerOEMID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldProductCode As String = "fldProductCode"
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldCustomerOEMProductPrice As String = "fldCustomerOEMProductPrice"
    ''' <summary>
    ''' Decimal is sent without precision or scale set on the parameter, so SqlClient takes them
    ''' from the value passed and the server converts it to the column's declared precision and
    ''' scale.
    ''' </summary>
    Public Const FieldTypefldCustomerOEMProductPrice As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldCustomerOEMProductITemsPack As String = "fldCustomerOEMProductITemsPack"
    Public Const FieldTypefldCustomerOEMProductITemsPack As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldCustomerOEMProductLabel1 As String = "fldCustomerOEMProductLabel1"
    ''' <summary>
    ''' Three Bit flags pair with three VarChar name columns, and the methods never check one
    ''' against the other, so a label name can be stored while its flag is false.
    ''' </summary>
    Public Const FieldTypefldCustomerOEMProductLabel1 As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldCustomerOEMProductLabel1Name As String = "fldCustomerOEMProductLabel1Name"
    Public Const FieldTypefldCustomerOEMProductLabel1Name As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldCustomerOEMProductLabel2 As String = "fldCustomerOEMProductLabel2"
    Public Const FieldTypefldCustomerOEMProductLabel2 As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldCustomerOEMProductLabel2Name As String = "fldCustomerOEMProductLabel2Name"
    Public Const FieldTypefldCustomerOEMProductLabel2Name As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldCustomerOEMProductLabel3 As String = "fldCustomerOEMProductLabel3"
    Public Const FieldTypefldCustomerOEMProductLabel3 As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldCustomerOEMProductLabel3Name As String = "fldCustomerOEMProductLabel3Name"
    Public Const FieldTypefldCustomerOEMProductLabel3Name As SqlDbType = SqlDbType.VarChar
    ''' <summary>
    ''' The alternative description is the only column whose explicit-value overloads translate
    ''' Nothing into a database NULL.
    ''' </summary>
    Public Const FieldNamefldCustomerOEMProductAltDescription As String = "fldCustomerOEMProductAltDescription"
    Public Const FieldTypefldCustomerOEMProductAltDescription As SqlDbType = SqlDbType.VarChar

#End Region

#Region " Insert Queries "

    ''' <summary>
    ''' Opens its own connection for a single insert, so the row cannot join a caller's transaction.
    ''' Use the overload taking a SqlTransaction when this row must commit or roll back with other
    ''' work. Arguments map one-to-one, in order, onto the columns of the INSERT statement.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String, ByVal decfldCustomerOEMProductPrice As Decimal, ByVal intfldCustomerOEMProductITemsPack As Int32, ByVal blnfldCustomerOEMProductLabel1 As Boolean, ByVal strfldCustomerOEMProductLabel1Name As String, ByVal blnfldCustomerOEMProductLabel2 As Boolean, ByVal strfldCustomerOEMProductLabel2Name As String, ByVal blnfldCustomerOEMProductLabel3 As Boolean, ByVal strfldCustomerOEMProductLabel3Name As String, ByVal strfldCustomerOEMProductAltDescription As String)
        Dim strInsertQuery As String

        Try
            ' The column list and the VALUES placeholders are paired by position. The parameter
            ' names added below must match these placeholders exactly, but the order of the Add
            ' calls does not matter because SqlClient binds parameters by name.
            strInsertQuery = "INSERT INTO [CustomerOEMProduct] ([fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription]) VALUES (@fldCustomerOEMID, @fldProductCode, @fldCustomerOEMProductPrice, @fldCustomerOEMProductITemsPack, @fldCustomerOEMProductLabel1, @fldCustomerOEMProductLabel1Name, @fldCustomerOEMProductLabel2, @fldCustomerOEMProductLabel2Name, @fldCustomerOEMProductLabel3, @fldCustomerOEMProductLabel3Name, @fldCustomerOEMProductAltDescription)"

            ' The connection and the command both sit in Using blocks, so both are disposed even
            ' when opening or ExecuteNonQuery throws.
            Using cnConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConn.Open()
                Using scCommand As New SqlCommand(strInsertQuery, cnConn)
                    ' The same 30-second timeout is set on every overload. An insert blocked for
                    ' longer, for example behind a lock held by another transaction, fails with a
                    ' timeout that ends up wrapped in the ApplicationException below.
                    scCommand.CommandTimeout = 30
                    ' A Long goes to a BigInt parameter. Zero or negative IDs are not rejected
                    ' here; whether they are accepted depends on the table's own constraints.
                    scCommand.Parameters.Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    scCommand.Parameters.Add("@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = decfldCustomerOEMProductPrice
                    scCommand.Parameters.Add("@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = intfldCustomerOEMProductITemsPack
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel1
                    ' Unlike the alternative description, the product code and label name strings
                    ' are not converted to DBNull. A Nothing here leaves the parameter Value null,
                    ' which SqlClient treats as a parameter that was not supplied and rejects at
                    ' execution, so these arguments need a non-Nothing value.
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel1Name
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel2
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel2Name
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel3
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel3Name
                    ' Example: passing Nothing for the description stores NULL in that column,
                    ' while passing "Extra" stores the text unchanged. No trimming or length check
                    ' happens here.
                    If strfldCustomerOEMProductAltDescription Is Nothing Then
                        scCommand.Parameters.Add("@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = strfldCustomerOEMProductAltDescription
                    End If

                    ' The affected-row count returned here is ignored. A constraint violation such
                    ' as a duplicate key raises a SqlException, which is wrapped below.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Closes the connection before the Using block ends. Disposing would close it
                ' anyway, so this line only matters if code is added between here and End Using.
                cnConn.Close()
            End Using
        Catch rx As System.Threading.ThreadAbortException
            ' Rethrown as-is so a thread abort is not turned into an ApplicationException. This
            ' clause must stay before the general Exception clause to take effect.
            Throw
        Catch ex As Exception
            ' Every other failure, from opening the connection through execution, becomes an
            ' ApplicationException. Its message puts the method and table names in front of the
            ' original message, and its InnerException keeps the original, such as a SqlException
            ' with its error number.
            Throw New ApplicationException( _
                "clsDbCustomerOEMProduct.Insert: Error inserting record to table """ & _
                "CustomerOEMProduct""" & _
                ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same insert with its own connection as the first overload, but reads every value
    ''' from drRow.Item by the column-name constants, so the row must expose all eleven columns.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrCustomerOEMProduct)
        Dim strInsertQuery As String

        Try
            strInsertQuery = "INSERT INTO [CustomerOEMProduct] ([fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription]) VALUES (@fldCustomerOEMID, @fldProductCode, @fldCustomerOEMProductPrice, @fldCustomerOEMProductITemsPack, @fldCustomerOEMProductLabel1, @fldCustomerOEMProductLabel1Name, @fldCustomerOEMProductLabel2, @fldCustomerOEMProductLabel2Name, @fldCustomerOEMProductLabel3, @fldCustomerOEMProductLabel3Name, @fldCustomerOEMProductAltDescription)"

            Using cnConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConn.Open()
                Using scCommand As New SqlCommand(strInsertQuery, cnConn)
                    scCommand.CommandTimeout = 30
                    ' Values come straight from the row as Object, with no conversion or null
                    ' check. A DBNull in the row is sent as a database NULL for any column, and a
                    ' value that cannot convert to the parameter's SqlDbType fails at execution.
                    scCommand.Parameters.Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldCustomerOEMID)
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                    scCommand.Parameters.Add("@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldCustomerOEMProductPrice)
                    scCommand.Parameters.Add("@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = drRow.Item(FieldNamefldCustomerOEMProductITemsPack)
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1)
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1Name)
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2)
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2Name)
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3)
                    scCommand.Parameters.Add("@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3Name)
                    ' No Nothing check is made on the row value here. A description held as DBNull
                    ' goes through as NULL.
                    scCommand.Parameters.Add("@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductAltDescription)
                    scCommand.ExecuteNonQuery()
                End Using
                cnConn.Close()
            End Using
        Catch rx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message text names Insert in every overload, so the inner exception and the
            ' stack trace show which overload failed.
            Throw New ApplicationException( _
                "clsDbCustomerOEMProduct.Insert: Error inserting record to table """ & _
                "CustomerOEMProduct""" & _
                ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a connection the caller supplies and neither opens nor closes it, so the connection
    ''' must already be open and stays open afterwards. If that connection has a transaction in
    ''' progress, SqlClient refuses a command that is not enlisted in it, so the transaction
    ''' overload must be used instead.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String, ByVal decfldCustomerOEMProductPrice As Decimal, ByVal intfldCustomerOEMProductITemsPack As Int32, ByVal blnfldCustomerOEMProductLabel1 As Boolean, ByVal strfldCustomerOEMProductLabel1Name As String, ByVal blnfldCustomerOEMProductLabel2 As Boolean, ByVal strfldCustomerOEMProductLabel2Name As String, ByVal blnfldCustomerOEMProductLabel3 As Boolean, ByVal strfldCustomerOEMProductLabel3Name As String, ByVal strfldCustomerOEMProductAltDescription As String)
        Dim strInsertQuery As String

        Try
            strInsertQuery = "INSERT INTO [CustomerOEMProduct] ([fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription]) VALUES (@fldCustomerOEMID, @fldProductCode, @fldCustomerOEMProductPrice, @fldCustomerOEMProductITemsPack, @fldCustomerOEMProductLabel1, @fldCustomerOEMProductLabel1Name, @fldCustomerOEMProductLabel2, @fldCustomerOEMProductLabel2Name, @fldCustomerOEMProductLabel3, @fldCustomerOEMProductLabel3Name, @fldCustomerOEMProductAltDescription)"

            ' The Using block disposes only the command; the connection belongs to the caller and
            ' is not disposed.
            Using scCommand As New SqlCommand(strInsertQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scCommand.Parameters.Add("@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = decfldCustomerOEMProductPrice
                scCommand.Parameters.Add("@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = intfldCustomerOEMProductITemsPack
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel1
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel1Name
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel2
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel2Name
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel3
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel3Name
                If strfldCustomerOEMProductAltDescription Is Nothing Then
                    scCommand.Parameters.Add("@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = strfldCustomerOEMProductAltDescription
                End If

                ' A failure here leaves the caller's connection open, and this method does nothing
                ' to undo earlier work done on it.
                scCommand.ExecuteNonQuery()
            End Using
        Catch rx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEMProduct.Insert: Error inserting record to table """ & _
                "CustomerOEMProduct""" & _
                ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based variant on a caller's open connection. The same ownership rules as the
    ''' explicit-value connection overload apply, and values are read from drRow by the column-name
    ''' constants.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrCustomerOEMProduct)
        Dim strInsertQuery As String

        Try
            strInsertQuery = "INSERT INTO [CustomerOEMProduct] ([fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription]) VALUES (@fldCustomerOEMID, @fldProductCode, @fldCustomerOEMProductPrice, @fldCustomerOEMProductITemsPack, @fldCustomerOEMProductLabel1, @fldCustomerOEMProductLabel1Name, @fldCustomerOEMProductLabel2, @fldCustomerOEMProductLabel2Name, @fldCustomerOEMProductLabel3, @fldCustomerOEMProductLabel3Name, @fldCustomerOEMProductAltDescription)"

            ' Only the command is created and disposed here. scConnection stays open, so a caller
            ' can insert many rows without reopening it.
            Using scCommand As New SqlCommand(strInsertQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldCustomerOEMID)
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                scCommand.Parameters.Add("@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldCustomerOEMProductPrice)
                scCommand.Parameters.Add("@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = drRow.Item(FieldNamefldCustomerOEMProductITemsPack)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1Name)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2Name)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3Name)
                ' The row's description value is passed as it is. A DBNull there gives a NULL
                ' column, the same result the explicit-value overloads produce for Nothing.
                scCommand.Parameters.Add("@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductAltDescription)
                scCommand.ExecuteNonQuery()
            End Using
        Catch rx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbCustomerOEMProduct.Insert: Error inserting record to table """ & _
                "CustomerOEMProduct""" & _
                ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enlists the insert in the caller's transaction, so the row becomes permanent only when that
    ''' transaction commits and disappears on rollback. The connection must be open and must be the
    ''' one the transaction was started on.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String, ByVal decfldCustomerOEMProductPrice As Decimal, ByVal intfldCustomerOEMProductITemsPack As Int32, ByVal blnfldCustomerOEMProductLabel1 As Boolean, ByVal strfldCustomerOEMProductLabel1Name As String, ByVal blnfldCustomerOEMProductLabel2 As Boolean, ByVal strfldCustomerOEMProductLabel2Name As String, ByVal blnfldCustomerOEMProductLabel3 As Boolean, ByVal strfldCustomerOEMProductLabel3Name As String, ByVal strfldCustomerOEMProductAltDescription As String)
        Dim strInsertQuery As String

        Try
            strInsertQuery = "INSERT INTO [CustomerOEMProduct] ([fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription]) VALUES (@fldCustomerOEMID, @fldProductCode, @fldCustomerOEMProductPrice, @fldCustomerOEMProductITemsPack, @fldCustomerOEMProductLabel1, @fldCustomerOEMProductLabel1Name, @fldCustomerOEMProductLabel2, @fldCustomerOEMProductLabel2Name, @fldCustomerOEMProductLabel3, @fldCustomerOEMProductLabel3Name, @fldCustomerOEMProductAltDescription)"

            ' Passing the transaction to the SqlCommand constructor enlists the command. SqlClient
            ' throws if the transaction belongs to another connection or has already completed.
            Using scCommand As New SqlCommand(strInsertQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scCommand.Parameters.Add("@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = decfldCustomerOEMProductPrice
                scCommand.Parameters.Add("@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = intfldCustomerOEMProductITemsPack
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel1
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel1Name
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel2
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel2Name
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel3
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel3Name
                If strfldCustomerOEMProductAltDescription Is Nothing Then
                    scCommand.Parameters.Add("@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = strfldCustomerOEMProductAltDescription
                End If

                scCommand.ExecuteNonQuery()
            End Using
        Catch rx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This method does not roll back the transaction when the insert fails. After catching
            ' the ApplicationException, the caller decides whether to roll back.
            Throw New ApplicationException( _
                "clsDbCustomerOEMProduct.Insert: Error inserting record to table """ & _
                "CustomerOEMProduct""" & _
                ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional row-based variant. It suits inserting several rows from row objects as one
    ''' unit: call it once per row with the same connection and transaction, then commit.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrCustomerOEMProduct)
        Dim strInsertQuery As String

        Try
            strInsertQuery = "INSERT INTO [CustomerOEMProduct] ([fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription]) VALUES (@fldCustomerOEMID, @fldProductCode, @fldCustomerOEMProductPrice, @fldCustomerOEMProductITemsPack, @fldCustomerOEMProductLabel1, @fldCustomerOEMProductLabel1Name, @fldCustomerOEMProductLabel2, @fldCustomerOEMProductLabel2Name, @fldCustomerOEMProductLabel3, @fldCustomerOEMProductLabel3Name, @fldCustomerOEMProductAltDescription)"

            ' Enlists the command in the caller's transaction in the same way as the
            ' explicit-value transaction overload.
            Using scCommand As New SqlCommand(strInsertQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldCustomerOEMID)
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                scCommand.Parameters.Add("@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldCustomerOEMProductPrice)
                scCommand.Parameters.Add("@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = drRow.Item(FieldNamefldCustomerOEMProductITemsPack)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1Name)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2Name)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3)
                scCommand.Parameters.Add("@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3Name)
                ' As in the other row-based overloads, there is no Nothing check, and the row's
                ' value, including DBNull, is sent directly.
                scCommand.Parameters.Add("@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductAltDescription)
                scCommand.ExecuteNonQuery()
            End Using
        Catch rx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' After this exception, the transaction is left for the caller to commit or roll back.
            Throw New ApplicationException( _
                "clsDbCustomerOEMProduct.Insert: Error inserting record to table """ & _
                "CustomerOEMProduct""" & _
                ": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
