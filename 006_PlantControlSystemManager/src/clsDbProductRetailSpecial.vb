' Writes one row into the ProductRetailSpecial table using a parameterized INSERT that names all
' thirteen columns. The column names and SQL types are kept as constants at the top of the class.
' The three Insert overloads take every column as a separate argument and differ only in where the
' connection comes from: a new connection opened from Connection.PcsConnectionString, a caller's
' connection, or a caller's connection with its transaction. The two InsertManualKeys overloads
' read the same thirteen values from a clsDrProductRetailSpecial by the FieldName constants,
' either on their own connection or on the caller's. Every method builds the same SQL text, binds
' parameters by name, runs ExecuteNonQuery once, and wraps any failure except a thread abort in an
' ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductRetailSpecial

#Region " Field Name Constants "

    ''' <summary>
    ''' Each column has a name constant and a SqlDbType constant. InsertManualKeys uses the name
    ''' constants as keys into the row object. The Insert methods spell the same names and types out
    ''' inline in their SQL and Parameters.Add calls, so renaming or retyping a column means
    ''' changing the constant and all five SQL strings and parameter lists to match.
    ''' </summary>
    Public Const FieldNamefldProductCode As String = "fldProductCode"
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Company ID travels as BigInt, which matches the Long argument the Insert overloads take.
    ''' </summary>
    Public Const FieldNamefldProductRetailSpecialCompanyID As String = "fldProductRetailSpecialCompanyID"
    Public Const FieldTypefldProductRetailSpecialCompanyID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' Both period dates use the SQL datetime type, which covers a narrower range than .NET Date
    ''' and stores time in steps of about three milliseconds, so a value read back can differ
    ''' slightly from the one inserted.
    ''' </summary>
    Public Const FieldNamefldProductRetailSpecialStartDate As String = "fldProductRetailSpecialStartDate"
    Public Const FieldTypefldProductRetailSpecialStartDate As SqlDbType = SqlDbType.DateTime

    Public Const FieldNamefldProductRetailSpecialEndDate As String = "fldProductRetailSpecialEndDate"
    Public Const FieldTypefldProductRetailSpecialEndDate As SqlDbType = SqlDbType.DateTime

    ''' <summary>
    ''' The money type stores exactly four decimal places, so a price given with more digits is
    ''' reduced to four on the way in.
    ''' </summary>
    Public Const FieldNamefldProductRetailSpecialPrice As String = "fldProductRetailSpecialPrice"
    Public Const FieldTypefldProductRetailSpecialPrice As SqlDbType = SqlDbType.Money

    ''' <summary>
    ''' DateDependent and Active are bit columns; True is sent as 1 and False as 0.
    ''' </summary>
    Public Const FieldNamefldProductRetailSpecialDateDependent As String = "fldProductRetailSpecialDateDependent"
    Public Const FieldTypefldProductRetailSpecialDateDependent As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldProductRetailSpecialActive As String = "fldProductRetailSpecialActive"
    Public Const FieldTypefldProductRetailSpecialActive As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldProductRetailSpecialCost As String = "fldProductRetailSpecialCost"
    Public Const FieldTypefldProductRetailSpecialCost As SqlDbType = SqlDbType.Money

    ''' <summary>
    ''' The last five columns have no fld prefix and are typed Decimal rather than Money.
    ''' fldProductRetailSpecialPrice and ProductRetailSpecialPrice are separate columns, as are the
    ''' two special cost columns, and each gets its own parameter.
    ''' </summary>
    Public Const FieldNameProductRetailNormalPrice As String = "ProductRetailNormalPrice"
    Public Const FieldTypeProductRetailNormalPrice As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameProductRetailNormalCost As String = "ProductRetailNormalCost"
    Public Const FieldTypeProductRetailNormalCost As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameProductRetailSpecialPrice As String = "ProductRetailSpecialPrice"
    Public Const FieldTypeProductRetailSpecialPrice As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameProductRetailSpecialCost As String = "ProductRetailSpecialCost"
    Public Const FieldTypeProductRetailSpecialCost As SqlDbType = SqlDbType.Decimal

    ''' <summary>
    ''' The modified stamp is a datetime column that accepts NULL through the nullable Date
    ''' arguments below.
    ''' </summary>
    Public Const FieldNameProductRetailSpecialModified As String = "ProductRetailSpecialModified"
    Public Const FieldTypeProductRetailSpecialModified As SqlDbType = SqlDbType.DateTime

#End Region


#Region "Insert"

    'Insert command without transaction.
    Friend Shared Sub Insert(ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long, ByVal dtfldProductRetailSpecialStartDate As Date, ByVal dtfldProductRetailSpecialEndDate As Date, ByVal decfldProductRetailSpecialPrice As Decimal, ByVal blnfldProductRetailSpecialDateDependent As Boolean, ByVal blnfldProductRetailSpecialActive As Boolean, ByVal decfldProductRetailSpecialCost As Decimal?, ByVal decProductRetailNormalPrice As Decimal?, ByVal decProductRetailNormalCost As Decimal?, ByVal decProductRetailSpecialPrice As Decimal?, ByVal decProductRetailSpecialCost As Decimal?, ByVal dtProductRetailSpecialModified As Date?)

        ' This overload opens and owns its own connection, so it cannot take part in a caller's
        ' transaction. Use the overload that takes a SqlTransaction when the row must succeed or
        ' fail together with other statements.
        Dim strSQL As String

        ' SQL assembly, opening the connection and execution all sit inside the Try, so a failure
        ' to connect is reported through the same wrapped ApplicationException as a failed insert.
        Try
            'Set the SQL string.
            strSQL = "INSERT INTO [ProductRetailSpecial] " & _
                 "([fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]) " & _
                 "VALUES " & _
                 "(@fldProductCode, @fldProductRetailSpecialCompanyID, @fldProductRetailSpecialStartDate, @fldProductRetailSpecialEndDate, @fldProductRetailSpecialPrice, @fldProductRetailSpecialDateDependent, @fldProductRetailSpecialActive, @fldProductRetailSpecialCost, @ProductRetailNormalPrice, @ProductRetailNormalCost, @ProductRetailSpecialPrice, @ProductRetailSpecialCost, @ProductRetailSpecialModified)"

            'Create Connection and Command 
            'Use "using" to close and dispose connection automatically
            'even in case of an exception.
            Using myConnection = New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the command is built. The enclosing Using closes
                ' and disposes it on every exit path, including an exception thrown by Open
                ' itself.
                myConnection.Open()
                ' The command's Using is nested inside the connection's, so the command is
                ' disposed before its connection.
                Using myCommand = New SqlCommand(strSQL, myConnection)

                    ' Thirty seconds is the SqlCommand default, written out so the limit is
                    ' visible. A slower insert raises a timeout SqlException, which the catch
                    ' below wraps.
                    myCommand.CommandTimeout = 30

                    'Add parameters.
                    Dim prmfldProductCode As SqlParameter = myCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar)
                    ' No Size is given, so the VarChar length is taken from the string passed. A
                    ' Nothing product code is assigned as it is rather than being turned into
                    ' DBNull, unlike the nullable arguments further down.
                    prmfldProductCode.Value = strfldProductCode
                    Dim prmfldProductRetailSpecialCompanyID As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt)
                    prmfldProductRetailSpecialCompanyID.Value = lngfldProductRetailSpecialCompanyID
                    Dim prmfldProductRetailSpecialStartDate As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime)
                    ' Start and end dates are non-nullable and are always sent. A Date left at its
                    ' default value lies below the SQL datetime range, and the insert then fails.
                    ' Whether the start comes before the end is left to the caller or the
                    ' database.
                    prmfldProductRetailSpecialStartDate.Value = dtfldProductRetailSpecialStartDate
                    Dim prmfldProductRetailSpecialEndDate As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime)
                    prmfldProductRetailSpecialEndDate.Value = dtfldProductRetailSpecialEndDate
                    Dim prmfldProductRetailSpecialPrice As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money)
                    ' The non-nullable special price always carries a value; for example 9.99 is
                    ' sent as 9.9900 in money form.
                    prmfldProductRetailSpecialPrice.Value = decfldProductRetailSpecialPrice
                    Dim prmfldProductRetailSpecialDateDependent As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit)
                    prmfldProductRetailSpecialDateDependent.Value = blnfldProductRetailSpecialDateDependent
                    Dim prmfldProductRetailSpecialActive As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit)
                    prmfldProductRetailSpecialActive.Value = blnfldProductRetailSpecialActive
                    Dim prmfldProductRetailSpecialCost As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money)
                    ' Each nullable argument follows this pattern. No value becomes DBNull.Value,
                    ' so the column receives SQL NULL; otherwise the unwrapped value is assigned.
                    ' Assigning the empty Nullable itself would leave the parameter without a
                    ' value instead of giving NULL, which is why HasValue is tested first.
                    If Not decfldProductRetailSpecialCost.HasValue Then
                        prmfldProductRetailSpecialCost.Value = System.DBNull.Value
                    Else
                        ' CType on the Nullable yields its Value and is reached only when HasValue
                        ' is True, so it never meets a missing value.
                        prmfldProductRetailSpecialCost.Value = CType(decfldProductRetailSpecialCost, Decimal)
                    End If

                    ' Decimal parameters carry no Precision or Scale, so SqlClient takes them from
                    ' each value; for example 12.50 is sent with scale 2. How it is rounded on
                    ' storage then depends on the column definition.
                    Dim prmfldProductRetailNormalPrice As SqlParameter = myCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal)
                    If Not decProductRetailNormalPrice.HasValue Then
                        prmfldProductRetailNormalPrice.Value = System.DBNull.Value
                    Else
                        prmfldProductRetailNormalPrice.Value = CType(decProductRetailNormalPrice, Decimal)
                    End If
                    Dim prmfldProductRetailNormalCost As SqlParameter = myCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal)
                    If Not decProductRetailNormalCost.HasValue Then
                        prmfldProductRetailNormalCost.Value = System.DBNull.Value
                    Else
                        prmfldProductRetailNormalCost.Value = CType(decProductRetailNormalCost, Decimal)
                    End If
                    ' The 1 suffix keeps this variable apart from prmfldProductRetailSpecialPrice
                    ' above. The two bind to different placeholders, @ProductRetailSpecialPrice
                    ' and @fldProductRetailSpecialPrice, and so to different columns.
                    Dim prmfldProductRetailSpecialPrice1 As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal)
                    If Not decProductRetailSpecialPrice.HasValue Then
                        prmfldProductRetailSpecialPrice1.Value = System.DBNull.Value
                    Else
                        prmfldProductRetailSpecialPrice1.Value = CType(decProductRetailSpecialPrice, Decimal)
                    End If
                    Dim prmfldProductRetailSpecialCost1 As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal)
                    If Not decProductRetailSpecialCost.HasValue Then
                        prmfldProductRetailSpecialCost1.Value = System.DBNull.Value
                    Else
                        prmfldProductRetailSpecialCost1.Value = CType(decProductRetailSpecialCost, Decimal)
                    End If
                    ' The modified stamp comes from the caller, not from the server clock; passing
                    ' no value stores NULL.
                    Dim prmfldProductRetailSpecialModified As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime)
                    If Not dtProductRetailSpecialModified.HasValue Then
                        prmfldProductRetailSpecialModified.Value = System.DBNull.Value
                    Else
                        prmfldProductRetailSpecialModified.Value = CType(dtProductRetailSpecialModified, Date)
                    End If

                    ' The affected-row count is discarded, so a normal return means only that no
                    ' exception was raised.
                    myCommand.ExecuteNonQuery()
                End Using
                ' Explicit close before the Using ends. Dispose would also close the connection,
                ' and Dispose still runs when an exception skips this line.
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the general handler below never wraps it as
            ' an ApplicationException.
            Throw

        Catch ex As Exception
            ' Any other failure, such as a constraint violation, a timeout or a failed open,
            ' becomes an ApplicationException. Its message starts with the class and method name
            ' and repeats the original text, and its InnerException keeps the original exception
            ' for callers that need details such as a SQL error number.
            Throw New System.ApplicationException(String.Concat("clsDbProductRetailSpecial.Insert: Error inserting record to table ""ProductRetailSpecial"": ", ex.Message), ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a row whose thirteen values come from drRow, looked up by the FieldName constants,
    ''' on a connection this method opens and closes. Values go to the parameters with no HasValue
    ''' check or conversion, so drRow must return each column in a form SqlClient accepts for the
    ''' stated SqlDbType. An empty column must come back as DBNull, not Nothing, to be stored as
    ''' NULL.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrProductRetailSpecial)

        Dim strSQL As String

        Try
            'Set the SQL string.
            strSQL = "INSERT INTO [ProductRetailSpecial] " & _
                     "([fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]) " & _
                     "VALUES " & _
                     "(@fldProductCode, @fldProductRetailSpecialCompanyID, @fldProductRetailSpecialStartDate, @fldProductRetailSpecialEndDate, @fldProductRetailSpecialPrice, @fldProductRetailSpecialDateDependent, @fldProductRetailSpecialActive, @fldProductRetailSpecialCost, @ProductRetailNormalPrice, @ProductRetailNormalCost, @ProductRetailSpecialPrice, @ProductRetailSpecialCost, @ProductRetailSpecialModified)"

            'Create Connection and Command 
            'Use "using" to close and dispose connection automatically
            'even in case of an exception.
            Using myConnection = New SqlConnection(Connection.PcsConnectionString)
                myConnection.Open()
                Using myCommand = New SqlCommand(strSQL, myConnection)

                    myCommand.CommandTimeout = 30

                    'Add parameters.
                    Dim prmfldProductCode As SqlParameter = myCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar)
                    ' A failure while reading a value from drRow happens before the command runs
                    ' and is wrapped by the same handler as a database error.
                    prmfldProductCode.Value = drRow(FieldNamefldProductCode)

                    Dim prmfldProductRetailSpecialCompanyID As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt)
                    prmfldProductRetailSpecialCompanyID.Value = drRow(FieldNamefldProductRetailSpecialCompanyID)

                    Dim prmfldProductRetailSpecialStartDate As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime)
                    prmfldProductRetailSpecialStartDate.Value = drRow(FieldNamefldProductRetailSpecialStartDate)

                    Dim prmfldProductRetailSpecialEndDate As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime)
                    prmfldProductRetailSpecialEndDate.Value = drRow(FieldNamefldProductRetailSpecialEndDate)

                    Dim prmfldProductRetailSpecialPrice As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money)
                    prmfldProductRetailSpecialPrice.Value = drRow(FieldNamefldProductRetailSpecialPrice)

                    Dim prmfldProductRetailSpecialDateDependent As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit)
                    prmfldProductRetailSpecialDateDependent.Value = drRow(FieldNamefldProductRetailSpecialDateDependent)

                    Dim prmfldProductRetailSpecialActive As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit)
                    prmfldProductRetailSpecialActive.Value = drRow(FieldNamefldProductRetailSpecialActive)

                    Dim prmfldProductRetailSpecialCost As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money)
                    prmfldProductRetailSpecialCost.Value = drRow(FieldNamefldProductRetailSpecialCost)


                    Dim prmProductRetailNormalPrice As SqlParameter = myCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal)
                    prmProductRetailNormalPrice.Value = drRow(FieldNameProductRetailNormalPrice)

                    Dim prmProductRetailNormalCost As SqlParameter = myCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal)
                    prmProductRetailNormalCost.Value = drRow(FieldNameProductRetailNormalCost)

                    Dim prmProductRetailSpecialPrice As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal)
                    prmProductRetailSpecialPrice.Value = drRow(FieldNameProductRetailSpecialPrice)

                    Dim prmProductRetailSpecialCost As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal)
                    prmProductRetailSpecialCost.Value = drRow(FieldNameProductRetailSpecialCost)

                    Dim prmProductRetailSpecialModified As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime)
                    ' The modified stamp is whatever the row holds; nothing here sets it to the
                    ' current time.
                    prmProductRetailSpecialModified.Value = drRow(FieldNameProductRetailSpecialModified)

                    ' Parameters are matched by name, so the order of the Add calls need not
                    ' follow the column list. Every @name used in the VALUES clause must still be
                    ' added exactly once, or the server rejects the statement.
                    myCommand.ExecuteNonQuery()
                End Using

                myConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message prefix reads Insert even here, so the prefix alone does not say which
            ' method failed; the wrapper's stack trace does.
            Throw New System.ApplicationException(String.Concat("clsDbProductRetailSpecial.Insert: Error inserting record to table ""ProductRetailSpecial"": ", ex.Message), ex)

        End Try

    End Sub

    'Insert command using passed in connection.
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long, ByVal dtfldProductRetailSpecialStartDate As Date, ByVal dtfldProductRetailSpecialEndDate As Date, ByVal decfldProductRetailSpecialPrice As Decimal, ByVal blnfldProductRetailSpecialDateDependent As Boolean, ByVal blnfldProductRetailSpecialActive As Boolean, ByVal decfldProductRetailSpecialCost As Decimal?, ByVal decProductRetailNormalPrice As Decimal?, ByVal decProductRetailNormalCost As Decimal?, ByVal decProductRetailSpecialPrice As Decimal?, ByVal decProductRetailSpecialCost As Decimal?, ByVal dtProductRetailSpecialModified As Date?)

        ' Uses the caller's connection and neither opens nor closes it. The connection must
        ' already be open, because ExecuteNonQuery throws on a closed one, and it stays open for
        ' the caller's next statements. If the caller has begun a transaction on that connection,
        ' SqlClient refuses commands that do not carry it, so the overload taking a SqlTransaction
        ' must be used instead.
        Dim strSQL As String

        Try
            'Set the SQL string.
            strSQL = "INSERT INTO [ProductRetailSpecial] " & _
                 "([fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]) " & _
                 "VALUES " & _
                 "(@fldProductCode, @fldProductRetailSpecialCompanyID, @fldProductRetailSpecialStartDate, @fldProductRetailSpecialEndDate, @fldProductRetailSpecialPrice, @fldProductRetailSpecialDateDependent, @fldProductRetailSpecialActive, @fldProductRetailSpecialCost, @ProductRetailNormalPrice, @ProductRetailNormalCost, @ProductRetailSpecialPrice, @ProductRetailSpecialCost, @ProductRetailSpecialModified)"


            'Create Command using the passed in connection.
            'Use "using" to dispose the command automatically
            'even in case of an exception.
            Using myCommand = New SqlCommand(strSQL, scConnection)

                ' Same timeout as the connection-owning overload; the timeout applies to this one
                ' statement, not to the caller's connection.
                myCommand.CommandTimeout = 30

                'Add parameters.
                Dim prmfldProductCode As SqlParameter = myCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar)
                prmfldProductCode.Value = strfldProductCode
                Dim prmfldProductRetailSpecialCompanyID As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt)
                prmfldProductRetailSpecialCompanyID.Value = lngfldProductRetailSpecialCompanyID
                Dim prmfldProductRetailSpecialStartDate As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime)
                prmfldProductRetailSpecialStartDate.Value = dtfldProductRetailSpecialStartDate
                Dim prmfldProductRetailSpecialEndDate As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime)
                prmfldProductRetailSpecialEndDate.Value = dtfldProductRetailSpecialEndDate
                Dim prmfldProductRetailSpecialPrice As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money)
                prmfldProductRetailSpecialPrice.Value = decfldProductRetailSpecialPrice
                Dim prmfldProductRetailSpecialDateDependent As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit)
                prmfldProductRetailSpecialDateDependent.Value = blnfldProductRetailSpecialDateDependent
                Dim prmfldProductRetailSpecialActive As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit)
                prmfldProductRetailSpecialActive.Value = blnfldProductRetailSpecialActive
                Dim prmfldProductRetailSpecialCost As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money)
                If Not decfldProductRetailSpecialCost.HasValue Then
                    prmfldProductRetailSpecialCost.Value = System.DBNull.Value
                Else
                    prmfldProductRetailSpecialCost.Value = CType(decfldProductRetailSpecialCost, Decimal)
                End If

                Dim prmfldProductRetailNormalPrice As SqlParameter = myCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal)
                If Not decProductRetailNormalPrice.HasValue Then
                    prmfldProductRetailNormalPrice.Value = System.DBNull.Value
                Else
                    prmfldProductRetailNormalPrice.Value = CType(decProductRetailNormalPrice, Decimal)
                End If
                Dim prmfldProductRetailNormalCost As SqlParameter = myCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal)
                If Not decProductRetailNormalCost.HasValue Then
                    prmfldProductRetailNormalCost.Value = System.DBNull.Value
                Else
                    prmfldProductRetailNormalCost.Value = CType(decProductRetailNormalCost, Decimal)
                End If
                Dim prmfldProductRetailSpecialPrice1 As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal)
                If Not decProductRetailSpecialPrice.HasValue Then
                    prmfldProductRetailSpecialPrice1.Value = System.DBNull.Value
                Else
                    prmfldProductRetailSpecialPrice1.Value = CType(decProductRetailSpecialPrice, Decimal)
                End If
                Dim prmfldProductRetailSpecialCost1 As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal)
                If Not decProductRetailSpecialCost.HasValue Then
                    prmfldProductRetailSpecialCost1.Value = System.DBNull.Value
                Else
                    prmfldProductRetailSpecialCost1.Value = CType(decProductRetailSpecialCost, Decimal)
                End If
                Dim prmfldProductRetailSpecialModified As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime)
                If Not dtProductRetailSpecialModified.HasValue Then
                    prmfldProductRetailSpecialModified.Value = System.DBNull.Value
                Else
                    prmfldProductRetailSpecialModified.Value = CType(dtProductRetailSpecialModified, Date)
                End If

                ' Only the command is disposed when this Using ends; the connection is left
                ' exactly as the caller supplied it.
                myCommand.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Wrapped the same way as in the other overloads, so callers can catch
            ' ApplicationException whichever overload they chose.
            Throw New System.ApplicationException(String.Concat("clsDbProductRetailSpecial.Insert: Error inserting record to table ""ProductRetailSpecial"": ", ex.Message), ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the connection-taking Insert. It reads drRow values by the
    ''' FieldName constants and runs on a caller's open connection, which stays open afterwards. No
    ''' row-based overload takes a transaction, so a row insert on a connection with a pending
    ''' transaction has to go through the parameter-based transaction overload.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrProductRetailSpecial)

        Dim strSQL As String

        Try
            'Set the SQL string.
            strSQL = "INSERT INTO [ProductRetailSpecial] " & _
                     "([fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]) " & _
                     "VALUES " & _
                     "(@fldProductCode, @fldProductRetailSpecialCompanyID, @fldProductRetailSpecialStartDate, @fldProductRetailSpecialEndDate, @fldProductRetailSpecialPrice, @fldProductRetailSpecialDateDependent, @fldProductRetailSpecialActive, @fldProductRetailSpecialCost, @ProductRetailNormalPrice, @ProductRetailNormalCost, @ProductRetailSpecialPrice, @ProductRetailSpecialCost, @ProductRetailSpecialModified)"


            'Create Command using the passed in connection.
            'Use "using" to dispose the command automatically
            'even in case of an exception.
            Using myCommand = New SqlCommand(strSQL, scConnection)

                myCommand.CommandTimeout = 30

                'Add parameters.
                Dim prmfldProductCode As SqlParameter = myCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar)
                prmfldProductCode.Value = drRow(FieldNamefldProductCode)

                Dim prmfldProductRetailSpecialCompanyID As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt)
                prmfldProductRetailSpecialCompanyID.Value = drRow(FieldNamefldProductRetailSpecialCompanyID)

                Dim prmfldProductRetailSpecialStartDate As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime)
                prmfldProductRetailSpecialStartDate.Value = drRow(FieldNamefldProductRetailSpecialStartDate)

                Dim prmfldProductRetailSpecialEndDate As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime)
                prmfldProductRetailSpecialEndDate.Value = drRow(FieldNamefldProductRetailSpecialEndDate)

                Dim prmfldProductRetailSpecialPrice As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money)
                prmfldProductRetailSpecialPrice.Value = drRow(FieldNamefldProductRetailSpecialPrice)

                Dim prmfldProductRetailSpecialDateDependent As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit)
                prmfldProductRetailSpecialDateDependent.Value = drRow(FieldNamefldProductRetailSpecialDateDependent)

                Dim prmfldProductRetailSpecialActive As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit)
                prmfldProductRetailSpecialActive.Value = drRow(FieldNamefldProductRetailSpecialActive)

                Dim prmfldProductRetailSpecialCost As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money)
                prmfldProductRetailSpecialCost.Value = drRow(FieldNamefldProductRetailSpecialCost)


                Dim prmProductRetailNormalPrice As SqlParameter = myCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal)
                prmProductRetailNormalPrice.Value = drRow(FieldNameProductRetailNormalPrice)

                Dim prmProductRetailNormalCost As SqlParameter = myCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal)
                prmProductRetailNormalCost.Value = drRow(FieldNameProductRetailNormalCost)

                Dim prmProductRetailSpecialPrice As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal)
                prmProductRetailSpecialPrice.Value = drRow(FieldNameProductRetailSpecialPrice)

                Dim prmProductRetailSpecialCost As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal)
                prmProductRetailSpecialCost.Value = drRow(FieldNameProductRetailSpecialCost)

                Dim prmProductRetailSpecialModified As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime)
                prmProductRetailSpecialModified.Value = drRow(FieldNameProductRetailSpecialModified)


                ' A single statement on the caller's connection; nothing is closed or committed
                ' afterwards.
                myCommand.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException(String.Concat("clsDbProductRetailSpecial.Insert: Error inserting record to table ""ProductRetailSpecial"": ", ex.Message), ex)

        End Try

    End Sub

    'Insert command using passed in transaction.
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long, ByVal dtfldProductRetailSpecialStartDate As Date, ByVal dtfldProductRetailSpecialEndDate As Date, ByVal decfldProductRetailSpecialPrice As Decimal, ByVal blnfldProductRetailSpecialDateDependent As Boolean, ByVal blnfldProductRetailSpecialActive As Boolean, ByVal decfldProductRetailSpecialCost As Decimal?, ByVal decProductRetailNormalPrice As Decimal?, ByVal decProductRetailNormalCost As Decimal?, ByVal decProductRetailSpecialPrice As Decimal?, ByVal decProductRetailSpecialCost As Decimal?, ByVal dtProductRetailSpecialModified As Date?)

        ' Binds the command to the caller's transaction, so the row becomes permanent only if the
        ' caller commits and is undone on rollback. The transaction must belong to scConnection
        ' and still be pending, and the connection must be open. None of this is checked here; a
        ' mismatch surfaces as an exception, which is wrapped below.
        Dim strSQL As String

        Try
            'Set the SQL string.
            strSQL = "INSERT INTO [ProductRetailSpecial] " & _
                 "([fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified]) " & _
                 "VALUES " & _
                 "(@fldProductCode, @fldProductRetailSpecialCompanyID, @fldProductRetailSpecialStartDate, @fldProductRetailSpecialEndDate, @fldProductRetailSpecialPrice, @fldProductRetailSpecialDateDependent, @fldProductRetailSpecialActive, @fldProductRetailSpecialCost, @ProductRetailNormalPrice, @ProductRetailNormalCost, @ProductRetailSpecialPrice, @ProductRetailSpecialCost, @ProductRetailSpecialModified)"

            'Create Command using the passed in connection and transaction.
            'Use "using" to dispose the command automatically
            'even in case of an exception.
            Using myCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                myCommand.CommandTimeout = 30

                'Add parameters.
                Dim prmfldProductCode As SqlParameter = myCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar)
                ' The arguments from here on are bound exactly as in the two other Insert
                ' overloads, including the DBNull mapping for the six nullable arguments.
                prmfldProductCode.Value = strfldProductCode
                Dim prmfldProductRetailSpecialCompanyID As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt)
                prmfldProductRetailSpecialCompanyID.Value = lngfldProductRetailSpecialCompanyID
                Dim prmfldProductRetailSpecialStartDate As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime)
                prmfldProductRetailSpecialStartDate.Value = dtfldProductRetailSpecialStartDate
                Dim prmfldProductRetailSpecialEndDate As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime)
                prmfldProductRetailSpecialEndDate.Value = dtfldProductRetailSpecialEndDate
                Dim prmfldProductRetailSpecialPrice As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialPrice", SqlDbType.Money)
                prmfldProductRetailSpecialPrice.Value = decfldProductRetailSpecialPrice
                Dim prmfldProductRetailSpecialDateDependent As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit)
                prmfldProductRetailSpecialDateDependent.Value = blnfldProductRetailSpecialDateDependent
                Dim prmfldProductRetailSpecialActive As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialActive", SqlDbType.Bit)
                prmfldProductRetailSpecialActive.Value = blnfldProductRetailSpecialActive
                Dim prmfldProductRetailSpecialCost As SqlParameter = myCommand.Parameters.Add("@fldProductRetailSpecialCost", SqlDbType.Money)
                If Not decfldProductRetailSpecialCost.HasValue Then
                    prmfldProductRetailSpecialCost.Value = System.DBNull.Value
                Else
                    prmfldProductRetailSpecialCost.Value = CType(decfldProductRetailSpecialCost, Decimal)
                End If

                Dim prmfldProductRetailNormalPrice As SqlParameter = myCommand.Parameters.Add("@ProductRetailNormalPrice", SqlDbType.Decimal)
                If Not decProductRetailNormalPrice.HasValue Then
                    prmfldProductRetailNormalPrice.Value = System.DBNull.Value
                Else
                    prmfldProductRetailNormalPrice.Value = CType(decProductRetailNormalPrice, Decimal)
                End If
                Dim prmfldProductRetailNormalCost As SqlParameter = myCommand.Parameters.Add("@ProductRetailNormalCost", SqlDbType.Decimal)
                If Not decProductRetailNormalCost.HasValue Then
                    prmfldProductRetailNormalCost.Value = System.DBNull.Value
                Else
                    prmfldProductRetailNormalCost.Value = CType(decProductRetailNormalCost, Decimal)
                End If
                Dim prmfldProductRetailSpecialPrice1 As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialPrice", SqlDbType.Decimal)
                If Not decProductRetailSpecialPrice.HasValue Then
                    prmfldProductRetailSpecialPrice1.Value = System.DBNull.Value
                Else
                    prmfldProductRetailSpecialPrice1.Value = CType(decProductRetailSpecialPrice, Decimal)
                End If
                Dim prmfldProductRetailSpecialCost1 As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialCost", SqlDbType.Decimal)
                If Not decProductRetailSpecialCost.HasValue Then
                    prmfldProductRetailSpecialCost1.Value = System.DBNull.Value
                Else
                    prmfldProductRetailSpecialCost1.Value = CType(decProductRetailSpecialCost, Decimal)
                End If
                Dim prmfldProductRetailSpecialModified As SqlParameter = myCommand.Parameters.Add("@ProductRetailSpecialModified", SqlDbType.DateTime)
                If Not dtProductRetailSpecialModified.HasValue Then
                    prmfldProductRetailSpecialModified.Value = System.DBNull.Value
                Else
                    prmfldProductRetailSpecialModified.Value = CType(dtProductRetailSpecialModified, Date)
                End If

                ' No commit or rollback happens here. On an exception the wrapped error propagates
                ' and the caller decides whether to roll back the whole transaction.
                myCommand.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The same wrapper as the other overloads, so a caller running several inserts in one
            ' transaction can catch ApplicationException around the batch and roll back there.
            Throw New System.ApplicationException(String.Concat("clsDbProductRetailSpecial.Insert: Error inserting record to table ""ProductRetailSpecial"": ", ex.Message), ex)

        End Try

    End Sub

#End Region

End Class
