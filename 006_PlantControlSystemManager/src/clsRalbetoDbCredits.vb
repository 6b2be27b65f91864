' Data access for the Credits table in SQL Server. Each method builds a parameterised INSERT and
' runs it with SqlClient. Some overloads take separate values and others read a row object by
' column name. Some open and close their own connection from the global connection string, while
' others run on a connection the caller supplies and leaves open. Auto-key variants let the server
' generate CreditID and then read it back with SELECT @@Identity on the same connection, so that
' query must follow the INSERT before the connection is closed. Any failure other than a thread
' abort is rethrown as an ApplicationException that wraps the original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCredits

    'Constants for table "Credits"
    Public Const FieldNameCreditID As String = "CreditID"
    ''' <summary>
    ''' Each column has a name constant and a SqlDbType constant. InsertAutoKeys and
    ''' InsertManualKeys use the name constants as keys into the row object. Every method writes its
    ''' parameter types inline, so changing a type constant here changes nothing in the SQL calls.
    ''' </summary>
    Public Const FieldTypeCreditID As SqlDbType = SqlDbType.Int

    Public Const FieldNameCustomerID As String = "CustomerID"
    Public Const FieldTypeCustomerID As SqlDbType = SqlDbType.Int

    Public Const FieldNameRequestedDate As String = "RequestedDate"
    ''' <summary>
    ''' SQL datetime has a narrower range than .NET DateTime, so a value such as DateTime.MinValue
    ''' is rejected by the server when the command runs.
    ''' </summary>
    Public Const FieldTypeRequestedDate As SqlDbType = SqlDbType.DateTime

    Public Const FieldNameCustomerReference As String = "CustomerReference"
    ''' <summary>
    ''' No size is given where this type is used for parameters, so SqlClient sizes each VarChar
    ''' parameter from the length of the string passed in.
    ''' </summary>
    Public Const FieldTypeCustomerReference As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameOrderID As String = "OrderID"
    Public Const FieldTypeOrderID As SqlDbType = SqlDbType.Int

    Public Const FieldNameCreditReasonID As String = "CreditReasonID"
    Public Const FieldTypeCreditReasonID As SqlDbType = SqlDbType.Int

    Public Const FieldNameComment As String = "Comment"
    Public Const FieldTypeComment As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameImported As String = "Imported"
    ''' <summary>
    ''' Bit columns receive a .NET Boolean, which SqlClient sends as 1 or 0.
    ''' </summary>
    Public Const FieldTypeImported As SqlDbType = SqlDbType.Bit

    Public Const FieldNameCompanyID As String = "CompanyID"
    Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.Int

    Public Const FieldNameCreditApproved As String = "CreditApproved"
    ''' <summary>
    ''' Like CreditReasonID, CompanyID and ApprovedByID, this column is written as NULL by the typed
    ''' Insert overloads when the caller passes a Nullable without a value.
    ''' </summary>
    Public Const FieldTypeCreditApproved As SqlDbType = SqlDbType.Bit

    Public Const FieldNameApprovedByID As String = "ApprovedByID"
    ''' <summary>
    ''' The constant is used as a row key by InsertAutoKeys and InsertManualKeys.
    ''' </summary>
    Public Const FieldTypeApprovedByID As SqlDbType = SqlDbType.Int

    '************************************************************************
    'Name:      Insert
    '
    'Inputs:    1)  Int32       intCustomerID       6)  String      strComment
    '           2)  DateTime    dtRequestedDate     7)  Boolean     blnImported
    '           3)  String      strCustomerRef      8)  Nullable(Of Int32) intCompanyID
    '           4)  Int32       intOrderID          9)  Nullable(Of Boolean) blnCreditApproved
    '           5)  Nullable(Of Int32)  intCreditReasonID
    '                                              10)  Nullable(Of Int32) intApprovedByID
    'Returns:   Int32
    'Does:      Inserts a row with the given values into the Credits
    '           table.  Returns the value of the new primary key.
    '************************************************************************
    Friend Overloads Shared Function Insert( _
        ByVal intCustomerID As Int32, _
        ByVal dtRequestedDate As DateTime, _
        ByVal strCustomerReference As String, _
        ByVal intOrderID As Int32, _
        ByVal intCreditReasonID As Nullable(Of Int32), _
        ByVal strComment As String, _
        ByVal blnImported As Boolean, _
        ByVal intCompanyID As Nullable(Of Int32), _
        ByVal blnCreditApproved As Nullable(Of Boolean), _
        ByVal intApprovedByID As Nullable(Of Int32) _
     ) As Int32 ' primary key

        ' Everything from building the SQL to reading the new key sits in one Try, so a failure at
        ' any step reaches the same two Catch blocks.
        Try
            'Create the SQL command text
            Dim strSql As String
            ' CreditID is left out of the column list, so the server generates it; the generated
            ' value is read back further down.
            strSql = "INSERT INTO [Credits] ([CustomerID], [RequestedDate], [CustomerReference], " & _
                        "[OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " & _
                        "[ApprovedByID]) " & _
                     "VALUES (@CustomerID, @RequestedDate, @CustomerReference, " & _
                        "@OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID)"

            ' A fresh connection is opened for each call and disposed by Using on every exit path,
            ' including exceptions.
            Using scSQLConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scSQLConnection.Open()

                'Set up a SqlCommand to do the work
                Using ocCommand As New SqlCommand(strSql, scSQLConnection)
                    ' Each command may run for at most 15 seconds; a timeout raises a
                    ' SqlException, which the general Catch wraps.
                    ocCommand.CommandTimeout = 15

                    ' Values are bound as named parameters rather than joined into the SQL text,
                    ' so quotes in strings such as the customer reference or comment need no
                    ' escaping.
                    ocCommand.Parameters.Add("@CustomerID", SqlDbType.Int).Value = intCustomerID
                    ocCommand.Parameters.Add("@RequestedDate", SqlDbType.DateTime).Value = dtRequestedDate
                    ' A Nothing string is not turned into DBNull here; SqlClient then treats the
                    ' parameter as not supplied and the INSERT fails, reaching the caller as an
                    ' ApplicationException.
                    ocCommand.Parameters.Add("@CustomerReference", SqlDbType.VarChar).Value = strCustomerReference
                    ocCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    ' An empty Nullable is written as DBNull.Value, so the column gets SQL NULL
                    ' rather than zero.
                    If (intCreditReasonID.HasValue) Then
                        ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID.Value
                    Else
                        ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                    End If
                    ocCommand.Parameters.Add("@Comment", SqlDbType.VarChar).Value = strComment
                    ocCommand.Parameters.Add("@Imported", SqlDbType.Bit).Value = blnImported
                    ' Follows the same HasValue rule as CreditReasonID.
                    If (intCompanyID.HasValue) Then
                        ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID.Value
                    Else
                        ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                    End If
                    If blnCreditApproved.HasValue Then
                        ' The Nullable itself is assigned. Boxing a Nullable that has a value
                        ' yields the plain Boolean, so the parameter receives True or False
                        ' exactly as if .Value were used.
                        ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = blnCreditApproved
                    Else
                        ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = DBNull.Value
                    End If
                    If intApprovedByID.HasValue Then
                        ' As with CreditApproved, boxing the Nullable yields the plain Int32.
                        ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = intApprovedByID
                    Else
                        ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = DBNull.Value
                    End If
                    'Execute the INSERT command
                    ocCommand.ExecuteNonQuery()
                End Using
                ' @@Identity returns the last identity value generated in this session, so it must
                ' run on the same open connection, after ExecuteNonQuery and before Close.
                Using cmdIdentity As New SqlCommand("SELECT @@Identity", scSQLConnection)
                    cmdIdentity.CommandTimeout = 15
                    ' Assigning to the function name sets the return value. ExecuteScalar returns
                    ' the identity as a Decimal. For example, a new row keyed 1045 comes back as
                    ' Decimal 1045 and converts to Int32 1045. If the query returns DBNull, the
                    ' conversion throws and is wrapped below.
                    Insert = CType(cmdIdentity.ExecuteScalar(), Int32)
                End Using
                ' Closing here ends the session once the key has been read; leaving the Using
                ' block disposes the connection as well.
                scSQLConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' The original exception becomes InnerException, and its message is appended, so
            ' callers see both the table name and the SQL error text.
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.Insert: Error inserting record to table ""Credits"": " & ex.Message, ex)
        End Try

    End Function

    '************************************************************************
    'Name:      Insert
    '
    'Inputs:    1)  Int32       intCreditID         7)  String      strComment
    '           2)  Int32       intCustomerID       8)  Boolean     blnImported
    '           3)  DateTime    dtRequestedDate     9)  Nullable(Of Int32) intCompanyID
    '           4)  String      strCustomerRef     10)  Nullable(Of Boolean) blnCreditApproved
    '           5)  Int32       intOrderID         11)  Nullable(Of Int32) intApprovedByID
    '           6)  Nullable(Of Int32)  intCreditReasonID
    'Returns:   <none>
    'Does:      Inserts a record to the Credits table using the given
    '           values for all columns.  Use this to insert a record
    '           explicitly specifying the primary key value, e.g. from
    '           another database.
    '************************************************************************
    Friend Overloads Shared Sub Insert( _
        ByVal intCreditID As Int32, _
        ByVal intCustomerID As Int32, _
        ByVal dtRequestedDate As DateTime, _
        ByVal strCustomerReference As String, _
        ByVal intOrderID As Int32, _
        ByVal intCreditReasonID As Nullable(Of Int32), _
        ByVal strComment As String, _
        ByVal blnImported As Boolean, _
        ByVal intCompanyID As Nullable(Of Int32), _
        ByVal blnCreditApproved As Nullable(Of Boolean), _
        ByVal intApprovedByID As Nullable(Of Int32) _
     )

        ' The structure matches the auto-key Insert, but the caller supplies CreditID and no key
        ' is read back.
        Try
            'Create the SQL command text
            Dim strSql As String
            ' SET IDENTITY_INSERT is switched on and off inside the same batch as the INSERT, so
            ' the explicit CreditID is accepted for this statement only. SQL Server lets only one
            ' table per session have it on at a time, and the statement needs permission to alter
            ' the table. A CreditID that already exists fails as a primary key violation.
            strSql = "SET IDENTITY_INSERT [Credits] ON; INSERT INTO [Credits] ([CreditID], [CustomerID], [RequestedDate], " & _
                        "[CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " & _
                        "[ApprovedByID]) " & _
                     "VALUES (@CreditID, @CustomerID, @RequestedDate, " & _
                        "@CustomerReference, @OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID); SET IDENTITY_INSERT [Credits] OFF"

            ' A separate connection is opened per call, as in the other self-contained overloads.
            Using scSQLConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scSQLConnection.Open()

                'Set up a SqlCommand to do the work
                Using ocCommand As New SqlCommand(strSql, scSQLConnection)
                    ocCommand.CommandTimeout = 15

                    ' The caller's key is bound like any other value. Here it is the only field
                    ' that differs from the auto-key overload.
                    ocCommand.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                    ocCommand.Parameters.Add("@CustomerID", SqlDbType.Int).Value = intCustomerID
                    ocCommand.Parameters.Add("@RequestedDate", SqlDbType.DateTime).Value = dtRequestedDate
                    ocCommand.Parameters.Add("@CustomerReference", SqlDbType.VarChar).Value = strCustomerReference
                    ocCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    ' Empty Nullables become SQL NULL, just as in the auto-key overload.
                    If (intCreditReasonID.HasValue) Then
                        ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID.Value
                    Else
                        ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                    End If
                    ocCommand.Parameters.Add("@Comment", SqlDbType.VarChar).Value = strComment
                    ocCommand.Parameters.Add("@Imported", SqlDbType.Bit).Value = blnImported
                    If (intCompanyID.HasValue) Then
                        ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID.Value
                    Else
                        ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                    End If
                    ' The Nullable is assigned directly; boxing gives the plain Boolean when it
                    ' has a value.
                    If (blnCreditApproved.HasValue) Then
                        ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = blnCreditApproved
                    Else
                        ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = DBNull.Value
                    End If
                    ' Boxing the Nullable gives the plain Int32 when it has a value, otherwise
                    ' DBNull is used.
                    If (intApprovedByID.HasValue) Then
                        ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = intApprovedByID
                    Else
                        ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = DBNull.Value
                    End If
                    'Execute the INSERT command
                    ocCommand.ExecuteNonQuery()
                End Using
                ' There is no key to read back, so the connection is closed straight after the
                ' INSERT.
                scSQLConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' As in the other methods, a thread abort passes through without being wrapped.
            Throw
        Catch ex As Exception
            ' This overload uses the same wrapping and message text as the auto-key Insert.
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.Insert: Error inserting record to table ""Credits"": " & ex.Message, ex)
        End Try

    End Sub

    '************************************************************************
    'Name:      InsertAutoKeys
    '
    'Inputs:    1)  clsRalbetoDrCredits     drRow
    'Returns:   <none>
    'Does:      Inserts a row from the given DataRow into the Credits
    '           table.  The database assigns the primary key value.
    '           Updates CreditID in drRow to reflect the new primary
    '           key value assigned.
    '************************************************************************
    Friend Overloads Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbCredits.clsRalbetoDrCredits)

        ' The column values are read from drRow by name instead of being passed as arguments. The
        ' generated key is written back into the same row.
        Try
            'Create the SQL command text
            Dim strSql As String
            ' CreditID is left out so the server assigns it, and its current value in drRow is
            ' ignored.
            strSql = "INSERT INTO [Credits] ([CustomerID], [RequestedDate], [CustomerReference], " & _
                        "[OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " & _
                        "[ApprovedByID]) " & _
                     "VALUES (@CustomerID, @RequestedDate, @CustomerReference, " & _
                        "@OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID)"

            ' Opens its own connection so that the INSERT and the @@Identity read share one
            ' session.
            Using scSQLConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scSQLConnection.Open()

                'Set up a SqlCommand to do the work
                Using ocCommand As New SqlCommand(strSql, scSQLConnection)

                    ocCommand.CommandTimeout = 15
                    ' Whatever drRow holds goes straight into the parameter. A null column in a
                    ' DataRow reads as DBNull.Value, so nullable columns reach SQL as NULL without
                    ' any HasValue checks.
                    ocCommand.Parameters.Add("@CustomerID", SqlDbType.Int).Value = drRow.Item(FieldNameCustomerID)
                    ocCommand.Parameters.Add("@RequestedDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameRequestedDate)
                    ' A DBNull or string value from the row is passed unchanged; SqlClient sizes
                    ' the VarChar from it.
                    ocCommand.Parameters.Add("@CustomerReference", SqlDbType.VarChar).Value = drRow.Item(FieldNameCustomerReference)
                    ocCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                    ' CreditReasonID, CompanyID, CreditApproved and ApprovedByID may be DBNull in
                    ' the row and are written as NULL.
                    ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                    ocCommand.Parameters.Add("@Comment", SqlDbType.VarChar).Value = drRow.Item(FieldNameComment)
                    ocCommand.Parameters.Add("@Imported", SqlDbType.Bit).Value = drRow.Item(FieldNameImported)
                    ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
                    ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = drRow.Item(FieldNameCreditApproved)
                    ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = drRow.Item(FieldNameApprovedByID)

                    'Execute the INSERT command
                    ocCommand.ExecuteNonQuery()

                End Using

                ' Must run after ExecuteNonQuery on the same connection, because @@Identity is
                ' tracked per session.
                Using cmdIdentity As New SqlCommand("SELECT @@Identity", scSQLConnection)

                    cmdIdentity.CommandTimeout = 15
                    ' The raw scalar object, a Decimal from @@Identity, is stored into the row's
                    ' CreditID column. This is how the caller learns the new key after the call.
                    drRow.Item(FieldNameCreditID) = cmdIdentity.ExecuteScalar()

                End Using
                ' Closed only after the key has been copied into drRow.
                scSQLConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names InsertAutoKeys, so it can be told apart from failures in the
            ' Insert overloads.
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.InsertAutoKeys: Error inserting record to table ""Credits"": " & ex.Message, ex)
        End Try

    End Sub

    '************************************************************************
    'Name:      InsertManualKeys
    '
    'Inputs:    1)  clsRalbetoDrCredits     drRow
    'Returns:   <none>
    'Does:      Inserts the row from the given DataRow, using the primary
    '           key value in the DataRow for the new record.
    '************************************************************************
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbCredits.clsRalbetoDrCredits)

        ' Like InsertAutoKeys, but the CreditID already in drRow becomes the new row's key, and
        ' nothing is written back into the row.
        Try
            'Create the SQL command text
            Dim strSql As String
            ' The same IDENTITY_INSERT ON / INSERT / OFF batch as the explicit-key Insert, so the
            ' row's CreditID is accepted for this statement only.
            strSql = "SET IDENTITY_INSERT [Credits] ON; INSERT INTO [Credits] ([CreditID], [CustomerID], [RequestedDate], " & _
                        "[CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], " & _
                        "[CompanyID], [CreditApproved], [ApprovedByID]) " & _
                     "VALUES (@CreditID, @CustomerID, @RequestedDate, " & _
                        "@CustomerReference, @OrderID, @CreditReasonID, " & _
                        "@Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID); SET IDENTITY_INSERT [Credits] OFF"

            ' A private connection is opened for this single batch.
            Using scSQLConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scSQLConnection.Open()

                'Set up a SqlCommand to do the work
                Using ocCommand As New SqlCommand(strSql, scSQLConnection)

                    ocCommand.CommandTimeout = 15
                    ' drRow must already hold a CreditID. A DBNull there is sent as NULL and
                    ' rejected by the server, because it is the primary key.
                    ocCommand.Parameters.Add("@CreditID", SqlDbType.Int).Value = drRow.Item(FieldNameCreditID)
                    ocCommand.Parameters.Add("@CustomerID", SqlDbType.Int).Value = drRow.Item(FieldNameCustomerID)
                    ocCommand.Parameters.Add("@RequestedDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameRequestedDate)
                    ocCommand.Parameters.Add("@CustomerReference", SqlDbType.VarChar).Value = drRow.Item(FieldNameCustomerReference)
                    ocCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                    ' Nullable columns pass through as DBNull from the row, as in InsertAutoKeys.
                    ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                    ocCommand.Parameters.Add("@Comment", SqlDbType.VarChar).Value = drRow.Item(FieldNameComment)
                    ocCommand.Parameters.Add("@Imported", SqlDbType.Bit).Value = drRow.Item(FieldNameImported)
                    ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
                    ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = drRow.Item(FieldNameCreditApproved)
                    ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = drRow.Item(FieldNameApprovedByID)

                    'Execute the INSERT command
                    ocCommand.ExecuteNonQuery()

                End Using
                ' No identity read is needed, because the key came from drRow.
                scSQLConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped message reads "Insert" rather than this method's own name.
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.Insert: Error inserting record to table ""Credits"": " & ex.Message, ex)
        End Try

    End Sub

    '************************************************************************
    'Name:      Insert
    '
    'Inputs:    1)  SqlConnection   scConnection    7)  String      strComment
    '           2)  Int32       intCustomerID       8)  Boolean     blnImported
    '           3)  DateTime    dtRequestedDate     9)  Nullable(Of Int32) intCompanyID
    '           4)  String      strCustomerRef     10)  Nullable(Of Boolean) blnCreditApproved
    '           5)  Int32       intOrderID         11)  Nullable(Of Int32) intApprovedByID
    '           6)  Nullable(Of Int32)  intCreditReasonID
    'Returns:   Int32
    'Does:      Inserts a row with the given values into the Credits
    '           table on the given connection.  Returns the value of
    '           the new primary key.
    '************************************************************************
    Friend Overloads Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal intCustomerID As Int32, _
        ByVal dtRequestedDate As DateTime, _
        ByVal strCustomerReference As String, _
        ByVal intOrderID As Int32, _
        ByVal intCreditReasonID As Nullable(Of Int32), _
        ByVal strComment As String, _
        ByVal blnImported As Boolean, _
        ByVal intCompanyID As Nullable(Of Int32), _
        ByVal blnCreditApproved As Nullable(Of Boolean), _
        ByVal intApprovedByID As Nullable(Of Int32) _
     ) As Int32 ' primary key

        ' Works on a connection owned by the caller. The connection must already be open and is
        ' neither opened nor closed here, so several inserts can share one session.
        Try
            'Create the SQL command text
            Dim strSql As String
            ' CreditID is left out, so the server assigns it.
            strSql = "INSERT INTO [Credits] ([CustomerID], [RequestedDate], [CustomerReference], " & _
                        "[OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID]) " & _
                     "VALUES (@CustomerID, @RequestedDate, @CustomerReference, " & _
                        "@OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID)"

            'Set up a SqlCommand to do the work
            Using ocCommand As New SqlCommand(strSql, scConnection)

                ' The 15-second limit applies to each of the two commands separately.
                ocCommand.CommandTimeout = 15
                ' Parameters are bound exactly as in the self-contained auto-key Insert.
                ocCommand.Parameters.Add("@CustomerID", SqlDbType.Int).Value = intCustomerID
                ocCommand.Parameters.Add("@RequestedDate", SqlDbType.DateTime).Value = dtRequestedDate
                ocCommand.Parameters.Add("@CustomerReference", SqlDbType.VarChar).Value = strCustomerReference
                ocCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                ' Empty Nullables become SQL NULL.
                If (intCreditReasonID.HasValue) Then
                    ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID.Value
                Else
                    ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                End If
                ocCommand.Parameters.Add("@Comment", SqlDbType.VarChar).Value = strComment
                ocCommand.Parameters.Add("@Imported", SqlDbType.Bit).Value = blnImported
                If (intCompanyID.HasValue) Then
                    ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID.Value
                Else
                    ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                End If
                ' The Nullable is boxed directly, which yields the plain Boolean when it has a
                ' value.
                If blnCreditApproved.HasValue Then
                    ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = blnCreditApproved
                Else
                    ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = DBNull.Value
                End If
                ' Boxing yields the plain Int32 when it has a value.
                If intApprovedByID.HasValue Then
                    ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = intApprovedByID
                Else
                    ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = DBNull.Value
                End If
                'Execute the INSERT command
                ocCommand.ExecuteNonQuery()

            End Using
            ' Reads the key on the caller's connection. Any other identity-generating statement
            ' run in this session between the INSERT and this query would change the value
            ' returned.
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)

                cmdIdentity.CommandTimeout = 15
                ' The Decimal from ExecuteScalar is converted to Int32 and returned. For example,
                ' Decimal 27 becomes 27.
                Insert = CType(cmdIdentity.ExecuteScalar(), Int32)

            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As Exception
            ' The caller's connection stays open after a failure; only the command objects are
            ' disposed.
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.Insert: Error inserting record to table ""Credits"": " & ex.Message, ex)
        End Try

    End Function

    '************************************************************************
    'Name:      Insert
    '
    'Inputs:    1)  SqlConnection   scConnection    7)  Nullable(Of Int32)  intCreditReasonID
    '           2)  Int32       intCreditID         8)  String      strComment
    '           3)  Int32       intCustomerID       9)  Boolean     blnImported
    '           4)  DateTime    dtRequestedDate    10)  Nullable(Of Int32) intCompanyID
    '           5)  String      strCustomerRef     11)  Nullable(Of Boolean) blnCreditApproved
    '           6)  Int32       intOrderID         12)  Nullable(Of Int32) intApprovedByID
    'Returns:   <none>
    'Does:      Inserts a record to the Credits table using the given
    '           values for all columns.  Use this to insert a record
    '           explicitly specifying the primary key value, e.g. from
    '           another database.
    '************************************************************************
    Friend Overloads Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal intCreditID As Int32, _
        ByVal intCustomerID As Int32, _
        ByVal dtRequestedDate As DateTime, _
        ByVal strCustomerReference As String, _
        ByVal intOrderID As Int32, _
        ByVal intCreditReasonID As Nullable(Of Int32), _
        ByVal strComment As String, _
        ByVal blnImported As Boolean, _
        ByVal intCompanyID As Nullable(Of Int32), _
        ByVal blnCreditApproved As Nullable(Of Boolean), _
        ByVal intApprovedByID As Nullable(Of Int32) _
     )

        ' Explicit-key insert on the caller's connection. Nothing is opened, closed or read back.
        Try
            'Create the SQL command text
            Dim strSql As String
            ' This batch does not switch IDENTITY_INSERT on. The explicit CreditID is therefore
            ' accepted only if the caller has already enabled IDENTITY_INSERT for Credits on this
            ' connection, or the column does not generate its own values.
            strSql = "INSERT INTO [Credits] ([CreditID], [CustomerID], [RequestedDate], " & _
                        "[CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], " & _
                        "[CreditApproved], [ApprovedByID]) " & _
                     "VALUES (@CreditID, @CustomerID, @RequestedDate, " & _
                        "@CustomerReference, @OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID)"

            'Set up a SqlCommand to do the work
            Using ocCommand As New SqlCommand(strSql, scConnection)

                ocCommand.CommandTimeout = 15
                ' The caller's key is bound like any other value.
                ocCommand.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                ocCommand.Parameters.Add("@CustomerID", SqlDbType.Int).Value = intCustomerID
                ocCommand.Parameters.Add("@RequestedDate", SqlDbType.DateTime).Value = dtRequestedDate
                ocCommand.Parameters.Add("@CustomerReference", SqlDbType.VarChar).Value = strCustomerReference
                ocCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                ' Empty Nullables become SQL NULL.
                If intCreditReasonID.HasValue Then
                    ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID.Value
                Else
                    ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                End If
                ocCommand.Parameters.Add("@Comment", SqlDbType.VarChar).Value = strComment
                ocCommand.Parameters.Add("@Imported", SqlDbType.Bit).Value = blnImported
                If intCompanyID.HasValue Then
                    ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID.Value
                Else
                    ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                End If
                ' The Nullable is boxed directly; when it has a value the parameter gets the plain
                ' Boolean.
                If blnCreditApproved.HasValue Then
                    ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = blnCreditApproved
                Else
                    ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = DBNull.Value
                End If
                ' When it has a value, the boxed Nullable gives the plain Int32.
                If intApprovedByID.HasValue Then
                    ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = intApprovedByID
                Else
                    ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = DBNull.Value
                End If

                'Execute the INSERT command
                ocCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch ex As Exception
            ' The failure is wrapped with the same message text as the other Insert overloads.
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.Insert: Error inserting record to table ""Credits"": " & ex.Message, ex)
        End Try

    End Sub

    '************************************************************************
    'Name:      InsertAutoKeys
    '
    'Inputs:    1)  SqlConnection       scConnection
    '           2)  clsRalbetoDrCredits     drRow
    'Returns:   <none>
    'Does:      Inserts a row from the given DataRow into the Credits
    '           table on the given connection.  The database assigns the
    '           primary key value.  Updates CreditID in drRow to reflect
    '           the new primary key value assigned.
    '************************************************************************
    Friend Overloads Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsRalbetoDbCredits.clsRalbetoDrCredits _
     )


        ' Combines the row-based input of InsertAutoKeys with the caller-owned connection of the
        ' connection overloads. The caller's connection must already be open.
        Try
            'Create the SQL command text
            Dim strSql As String
            ' CreditID is omitted; the server assigns it and the value is copied into drRow
            ' afterwards.
            strSql = "INSERT INTO [Credits] ([CustomerID], [RequestedDate], [CustomerReference], " & _
                        "[OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " & _
                        "[ApprovedByID]) " & _
                     "VALUES (@CustomerID, @RequestedDate, @CustomerReference, " & _
                        "@OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID)"


            'Set up a SqlCommand to do the work
            Using ocCommand As New SqlCommand(strSql, scConnection)

                ocCommand.CommandTimeout = 15
                ' Values come from drRow by column name, and DBNull passes through as SQL NULL.
                ocCommand.Parameters.Add("@CustomerID", SqlDbType.Int).Value = drRow.Item(FieldNameCustomerID)
                ocCommand.Parameters.Add("@RequestedDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameRequestedDate)
                ocCommand.Parameters.Add("@CustomerReference", SqlDbType.VarChar).Value = drRow.Item(FieldNameCustomerReference)
                ocCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                ' A DBNull here inserts a NULL CreditReasonID.
                ocCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                ocCommand.Parameters.Add("@Comment", SqlDbType.VarChar).Value = drRow.Item(FieldNameComment)
                ocCommand.Parameters.Add("@Imported", SqlDbType.Bit).Value = drRow.Item(FieldNameImported)
                ocCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
                ocCommand.Parameters.Add("@CreditApproved", SqlDbType.Bit).Value = drRow.Item(FieldNameCreditApproved)
                ocCommand.Parameters.Add("@ApprovedByID", SqlDbType.Int).Value = drRow.Item(FieldNameApprovedByID)

                'Execute the INSERT command
                ocCommand.ExecuteNonQuery()
            End Using
            ' Must follow the INSERT on the same connection, because @@Identity is tracked per
            ' session.
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)

                cmdIdentity.CommandTimeout = 15
                ' The Decimal from @@Identity is written into drRow's CreditID, so the caller's
                ' row carries the new key. The connection stays open for the caller.
                drRow.Item(FieldNameCreditID) = cmdIdentity.ExecuteScalar()

            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As Exception
            ' The message names InsertAutoKeys, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.InsertAutoKeys: Error inserting record to table ""Credits"": " & ex.Message, ex)
        End Try

    End Sub

End Class
