' Writes rows into the Photos table of the database reached through
' Connection.RalbetoConnectionString, using parameterized INSERT commands. Each insert comes in
' two key modes. In one, the server assigns PhotoID and the code reads it back with SELECT
' @@Identity on the same connection. In the other, the caller supplies PhotoID explicitly. Each
' mode takes either individual values or a row object indexed by the Field Name constants, and
' either opens its own connection or works on an open one the caller passes in. Errors other than
' thread aborts are rethrown as ApplicationException, with the original as the inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPhotos

#Region "Field Definitions"

    ''' <summary>
    ''' Each column has a name constant and a matching SqlDbType constant. The row-based inserts
    ''' index drRow by these names, so each name must match both the row's column and the Photos
    ''' table column.
    ''' </summary>
    Public Const FieldNamePhotoID As String = "PhotoID"
    Public Const FieldTypePhotoID As SqlDbType = SqlDbType.Int
    Public Const FieldNameVehicleID As String = "VehicleID"
    Public Const FieldTypeVehicleID As SqlDbType = SqlDbType.Int
    Public Const FieldNameEmployeeID As String = "EmployeeID"
    Public Const FieldTypeEmployeeID As SqlDbType = SqlDbType.Int
    Public Const FieldNameSource As String = "Source"
    Public Const FieldTypeSource As SqlDbType = SqlDbType.Int
    Public Const FieldNameInvoiceNo As String = "InvoiceNo"
    Public Const FieldTypeInvoiceNo As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameTimeStamp As String = "TimeStamp"
    Public Const FieldTypeTimeStamp As SqlDbType = SqlDbType.DateTime
    Public Const FieldNameImage As String = "Image"
    Public Const FieldTypeImage As SqlDbType = SqlDbType.Image
    Public Const FieldNameDeliveryEventID As String = "DeliveryEventID"
    Public Const FieldTypeDeliveryEventID As SqlDbType = SqlDbType.Int
    Public Const FieldNameReturnID As String = "ReturnID"
    Public Const FieldTypeReturnID As SqlDbType = SqlDbType.Int
    Public Const FieldNameCompanyName As String = "CompanyName"
    Public Const FieldTypeCompanyName As SqlDbType = SqlDbType.VarChar

#End Region

#Region "Insert"

    ''' <summary>
    ''' Inserts one photo with a server-assigned PhotoID on a connection of its own and returns that
    ''' new PhotoID. Nullable arguments left as Nothing are stored as database NULL, while
    ''' strInvoiceNo and abytImage are passed on as given.
    ''' </summary>
    Friend Shared Function Insert(ByVal intVehicleID As Integer, _
        ByVal intEmployeeID As Integer, _
        ByVal intSource As Nullable(Of Integer), _
        ByVal strInvoiceNo As String, _
        ByVal dtTimeStamp As Date, _
        ByVal abytImage As Byte(), _
        ByVal intDeliveryEventID As Nullable(Of Integer), _
        ByVal intReturnID As Nullable(Of Integer), _
        ByVal strCompanyName As String) As Integer

        ' Every failure except a thread abort leaves this method as an ApplicationException whose
        ' inner exception is the original.
        Try
            ' Insert the record
            Const strSql As String = "INSERT INTO [Photos] " & _
                "([VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]) " & _
                "VALUES (@VehicleID, @EmployeeID, @Source, @InvoiceNo, @TimeStamp, @Image, @DeliveryEventID, @ReturnID, @CompanyName)"
            ' The Using block disposes the connection even when an exception escapes, so a failed
            ' insert does not leave this connection open.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Insert record
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' Each command gets fifteen seconds; a slower server raises a timeout that
                    ' ends up wrapped by the catch below.
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                    scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    ' SqlClient sends NULL for DBNull.Value, so a Nothing Nullable is mapped to
                    ' it. For example, intSource Nothing stores NULL, while intSource 3 stores 3.
                    If intSource Is Nothing Then
                        scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = intSource
                    End If
                    ' InvoiceNo gets no Nothing check, unlike CompanyName, so the caller's string
                    ' goes to the parameter exactly as passed.
                    scCommand.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
                    scCommand.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
                    ' The whole image byte array is sent as one SqlDbType.Image parameter within
                    ' this single command.
                    scCommand.Parameters.Add("@Image", SqlDbType.Image).Value = abytImage
                    If intDeliveryEventID Is Nothing Then
                        scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
                    End If
                    If intReturnID Is Nothing Then
                        scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
                    End If
                    ' CompanyName is the only string argument checked for Nothing; a Nothing
                    ' company name becomes NULL in the table.
                    If strCompanyName Is Nothing Then
                        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                    End If

                    ' Runs the INSERT. Its affected-row count is not used, and the new key is read
                    ' by the next command.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Get the new identity
                Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                    ' @@Identity reports the last identity value generated in this session. It
                    ' must therefore run on this same open connection after the INSERT, because on
                    ' another connection it would not reflect this row.
                    scCommand.CommandTimeout = 15
                    ' @@Identity comes back as a numeric value that CInt turns into the Integer
                    ' result, so a new key of 1042 returns 1042. Assigning to the function name
                    ' sets the return value.
                    Insert = CInt(scCommand.ExecuteScalar())
                End Using

                ' Close db
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so callers see the abort itself rather than an
            ' ApplicationException wrapper.
            Throw
        Catch exp As Exception
            ' The new message prefixes the method and table to the original text, giving
            ' "clsRalbetoDbPhotos.Insert: Error inserting record to table "Photos": " followed by
            ' the inner message.
            Throw New ApplicationException("clsRalbetoDbPhotos.Insert: Error inserting record to table ""Photos"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Inserts one photo with a caller-chosen PhotoID on a connection of its own and returns
    ''' nothing. The command text turns IDENTITY_INSERT on for Photos, inserts the row, and turns it
    ''' off again, all within one batch.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intPhotoID As Integer, _
        ByVal intVehicleID As Integer, _
        ByVal intEmployeeID As Integer, _
        ByVal intSource As Nullable(Of Integer), _
        ByVal strInvoiceNo As String, _
        ByVal dtTimeStamp As Date, _
        ByVal abytImage As Byte(), _
        ByVal intDeliveryEventID As Nullable(Of Integer), _
        ByVal intReturnID As Nullable(Of Integer), _
        ByVal strCompanyName As String)

        Try
            ' Insert the record
            Const strSql As String = "SET IDENTITY_INSERT [Photos] ON; INSERT INTO [Photos] " & _
                "([PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]) " & _
                "VALUES (@PhotoID, @VehicleID, @EmployeeID, @Source, @InvoiceNo, @TimeStamp, @Image, @DeliveryEventID, @ReturnID, @CompanyName); SET IDENTITY_INSERT [Photos] OFF"
            ' The connection is disposed at the end of the Using block, after the batch has
            ' switched IDENTITY_INSERT back off.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Insert record
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' PhotoID is listed explicitly in the column list. SQL Server accepts an
                    ' explicit value for an identity column only while IDENTITY_INSERT is ON,
                    ' which is why the SET statements surround the INSERT.
                    scCommand.Parameters.Add("@PhotoID", SqlDbType.Int).Value = intPhotoID
                    scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                    scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    If intSource Is Nothing Then
                        scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = intSource
                    End If
                    scCommand.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
                    scCommand.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
                    scCommand.Parameters.Add("@Image", SqlDbType.Image).Value = abytImage
                    If intDeliveryEventID Is Nothing Then
                        scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
                    End If
                    If intReturnID Is Nothing Then
                        scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
                    End If
                    If strCompanyName Is Nothing Then
                        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                    End If

                    ' This single call runs the SET, INSERT and SET statements of the batch in
                    ' order.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close db
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Insert: Error inserting record to table ""Photos"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the values held in drRow with a server-assigned PhotoID, then writes the new PhotoID
    ''' back into drRow so the caller's row carries its key.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbPhotos.clsRalbetoDrPhotos)

        Try
            ' Insert the record
            Const strSql As String = "INSERT INTO [Photos] " & _
                "([VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]) " & _
                "VALUES (@VehicleID, @EmployeeID, @Source, @InvoiceNo, @TimeStamp, @Image, @DeliveryEventID, @ReturnID, @CompanyName)"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' The identity SELECT below must stay inside this same Using block, on this
                ' connection, to see the insert.
                scConnection.Open()

                ' Insert record
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Row values go to the parameters unchanged, with none of the
                    ' Nothing-to-DBNull mapping done in the value overloads; whatever the row
                    ' returns for a column is what gets sent.
                    scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                    scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                    scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = drRow(FieldNameSource)
                    scCommand.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
                    scCommand.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
                    scCommand.Parameters.Add("@Image", SqlDbType.Image).Value = drRow(FieldNameImage)
                    scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = drRow(FieldNameDeliveryEventID)
                    scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow(FieldNameReturnID)
                    scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

                    scCommand.ExecuteNonQuery()
                End Using

                ' Get the new identity
                Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 15
                    ' The raw ExecuteScalar result is stored into the row's PhotoID column without
                    ' the CInt used by the value-based Insert.
                    drRow(FieldNamePhotoID) = scCommand.ExecuteScalar()
                End Using

                ' Close db
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.InsertAutoKeys: Error inserting record to table ""Photos"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow including its own PhotoID, using the same IDENTITY_INSERT ON/OFF batch as the
    ''' value overload, and leaves the row unchanged.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbPhotos.clsRalbetoDrPhotos)

        Try
            ' Insert the record
            Const strSql As String = "SET IDENTITY_INSERT [Photos] ON; INSERT INTO [Photos] " & _
                "([PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]) " & _
                "VALUES (@PhotoID, @VehicleID, @EmployeeID, @Source, @InvoiceNo, @TimeStamp, @Image, @DeliveryEventID, @ReturnID, @CompanyName); SET IDENTITY_INSERT [Photos] OFF"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Insert record
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' PhotoID is read from the row here, so the row must already hold the key to
                    ' be inserted.
                    scCommand.Parameters.Add("@PhotoID", SqlDbType.Int).Value = drRow(FieldNamePhotoID)
                    scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                    scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                    scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = drRow(FieldNameSource)
                    scCommand.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
                    scCommand.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
                    scCommand.Parameters.Add("@Image", SqlDbType.Image).Value = drRow(FieldNameImage)
                    scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = drRow(FieldNameDeliveryEventID)
                    scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow(FieldNameReturnID)
                    scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

                    scCommand.ExecuteNonQuery()
                End Using

                ' Close db
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Insert: Error inserting record to table ""Photos"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Works like the self-connecting Insert that returns the new PhotoID, but runs on
    ''' scConnection, which the caller owns. The connection must already be open, and it stays open
    ''' afterwards because this method neither opens, closes nor disposes it.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal intVehicleID As Integer, _
        ByVal intEmployeeID As Integer, _
        ByVal intSource As Nullable(Of Integer), _
        ByVal strInvoiceNo As String, _
        ByVal dtTimeStamp As Date, _
        ByVal abytImage As Byte(), _
        ByVal intDeliveryEventID As Nullable(Of Integer), _
        ByVal intReturnID As Nullable(Of Integer), _
        ByVal strCompanyName As String) As Integer

        Try
            ' Insert the record
            Const strSql As String = "INSERT INTO [Photos] " & _
                "([VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]) " & _
                "VALUES (@VehicleID, @EmployeeID, @Source, @InvoiceNo, @TimeStamp, @Image, @DeliveryEventID, @ReturnID, @CompanyName)"

            ' Insert record
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' Command timeout matches the other overloads; on timeout the caller's connection
                ' is still left to the caller.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                If intSource Is Nothing Then
                    scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = intSource
                End If
                scCommand.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
                scCommand.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
                scCommand.Parameters.Add("@Image", SqlDbType.Image).Value = abytImage
                If intDeliveryEventID Is Nothing Then
                    scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
                End If
                If intReturnID Is Nothing Then
                    scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
                End If
                If strCompanyName Is Nothing Then
                    scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                End If

                scCommand.ExecuteNonQuery()
            End Using

            ' Get the new identity
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                ' The SELECT uses the caller's connection, the same session as the INSERT just
                ' above, which is what lets @@Identity return this row's key.
                scCommand.CommandTimeout = 15
                ' Assigning the converted identity to the function name makes it the returned
                ' PhotoID.
                Insert = CInt(scCommand.ExecuteScalar())
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Insert: Error inserting record to table ""Photos"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Inserts a photo with a caller-chosen PhotoID on the caller's open connection. Its SQL
    ''' carries no SET IDENTITY_INSERT, so the explicit PhotoID is accepted only if IDENTITY_INSERT
    ''' is already ON for Photos in the caller's session.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal intPhotoID As Integer, _
        ByVal intVehicleID As Integer, _
        ByVal intEmployeeID As Integer, _
        ByVal intSource As Nullable(Of Integer), _
        ByVal strInvoiceNo As String, _
        ByVal dtTimeStamp As Date, _
        ByVal abytImage As Byte(), _
        ByVal intDeliveryEventID As Nullable(Of Integer), _
        ByVal intReturnID As Nullable(Of Integer), _
        ByVal strCompanyName As String)

        Try
            ' Insert the record
            Const strSql As String = "INSERT INTO [Photos] " & _
                "([PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]) " & _
                "VALUES (@PhotoID, @VehicleID, @EmployeeID, @Source, @InvoiceNo, @TimeStamp, @Image, @DeliveryEventID, @ReturnID, @CompanyName)"

            ' Insert record
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' Parameter names, not their order, tie each value to its placeholder in the SQL
                ' text.
                scCommand.Parameters.Add("@PhotoID", SqlDbType.Int).Value = intPhotoID
                scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                If intSource Is Nothing Then
                    scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = intSource
                End If
                scCommand.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
                scCommand.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
                scCommand.Parameters.Add("@Image", SqlDbType.Image).Value = abytImage
                If intDeliveryEventID Is Nothing Then
                    scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
                End If
                If intReturnID Is Nothing Then
                    scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
                End If
                If strCompanyName Is Nothing Then
                    scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                End If

                ' Only the INSERT runs here; no identity is read back because PhotoID was
                ' supplied.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Insert: Error inserting record to table ""Photos"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the caller-connection Insert. It sends drRow's values on
    ''' scConnection and writes the new PhotoID back into the row; the connection must already be
    ''' open and stays open afterwards.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal drRow As clsRalbetoDbPhotos.clsRalbetoDrPhotos)

        Try
            ' Insert the record
            Const strSql As String = "INSERT INTO [Photos] " & _
                "([VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]) " & _
                "VALUES (@VehicleID, @EmployeeID, @Source, @InvoiceNo, @TimeStamp, @Image, @DeliveryEventID, @ReturnID, @CompanyName)"

            ' Insert record
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' Values pass straight from drRow by the Field Name constants, with no Nothing
                ' check.
                scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = drRow(FieldNameSource)
                scCommand.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
                scCommand.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
                scCommand.Parameters.Add("@Image", SqlDbType.Image).Value = drRow(FieldNameImage)
                scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = drRow(FieldNameDeliveryEventID)
                scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow(FieldNameReturnID)
                scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

                scCommand.ExecuteNonQuery()
            End Using

            ' Get the new identity
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 15
                ' Stores the identity into drRow, so after a successful call the row's PhotoID
                ' matches the inserted record.
                drRow(FieldNamePhotoID) = scCommand.ExecuteScalar()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.InsertAutoKeys: Error inserting record to table ""Photos"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert using the row's own PhotoID on the caller's open connection. Like the value
    ''' overload on a caller connection, its SQL sends no SET IDENTITY_INSERT, so that setting must
    ''' already be ON for Photos in the caller's session.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal drRow As clsRalbetoDbPhotos.clsRalbetoDrPhotos)

        Try
            ' Insert the record
            Const strSql As String = "INSERT INTO [Photos] " & _
                "([PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]) " & _
                "VALUES (@PhotoID, @VehicleID, @EmployeeID, @Source, @InvoiceNo, @TimeStamp, @Image, @DeliveryEventID, @ReturnID, @CompanyName)"

            ' Insert record
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' The PhotoID sent is whatever drRow currently holds, so the row must be keyed
                ' before this call.
                scCommand.Parameters.Add("@PhotoID", SqlDbType.Int).Value = drRow(FieldNamePhotoID)
                scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                scCommand.Parameters.Add("@Source", SqlDbType.Int).Value = drRow(FieldNameSource)
                scCommand.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
                scCommand.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
                scCommand.Parameters.Add("@Image", SqlDbType.Image).Value = drRow(FieldNameImage)
                scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = drRow(FieldNameDeliveryEventID)
                scCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow(FieldNameReturnID)
                scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

                ' No identity is read back, since the row already carries its PhotoID.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Insert: Error inserting record to table ""Photos"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

End Class
