Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPhotos

    ''' <summary>
    ''' Inserts a photo and returns the identity value the server generated for it. Runs on the
    ''' caller's open connection and transaction, and never commits or rolls back; that is left to
    ''' the caller.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal intSource As System.Nullable(Of Integer), ByVal strInvoiceNo As String, ByVal dtTimeStamp As Date, ByVal abytImage() As Byte, ByVal intDeliveryEventID As System.Nullable(Of Integer), ByVal intReturnID As System.Nullable(Of Integer), ByVal strCompanyName As String) As Integer

        Try

            ' Compose the SQL query. We leave quoting and literals out (use parameters always).
            Dim strSql As String = "INSERT INTO [Photos] " & _
              "([" & FieldNameVehicleID & "], [" & FieldNameEmployeeID & "], [" & FieldNameSource & "], [" & FieldNameInvoiceNo & "], [" & _
              FieldNameTimeStamp & "], [" & FieldNameImage & "], [" & FieldNameDeliveryEventID & "], [" & FieldNameReturnID & "], [" & FieldNameCompanyName & "]) " & _
              "VALUES (@" & FieldNameVehicleID & ", @" & FieldNameEmployeeID & ", @" & FieldNameSource & ", @" & FieldNameInvoiceNo & ", @" & _
              FieldNameTimeStamp & ", @" & FieldNameImage & ", @" & FieldNameDeliveryEventID & ", @" & FieldNameReturnID & ", @" & _
              FieldNameCompanyName & ")"

            ' Create command in a Using block to ensure that the command will be disposed.
            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                ' CommandTimeout is in seconds. On expiry ExecuteNonQuery throws, and the catch
                ' below wraps that exception like any other failure.
                scCmd.CommandTimeout = 15

                ' Add parameters and set values.
                scCmd.Parameters.Add("@" & FieldNameVehicleID, SqlDbType.Int).Value = intVehicleID
                scCmd.Parameters.Add("@" & FieldNameEmployeeID, SqlDbType.Int).Value = intEmployeeID
                ' A Nullable(Of Integer) with no value becomes Nothing when boxed into Value.
                ' SqlClient then treats the parameter as not supplied and the statement fails.
                ' DBNull.Value is what writes NULL into the column.
                If intSource Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = intSource
                End If
                ' Unlike CompanyName, InvoiceNo and Image are not mapped to DBNull. Passing
                ' Nothing leaves the parameter without a value and the INSERT fails, so both must
                ' be set. An empty byte array stores zero-length data, not NULL.
                scCmd.Parameters.Add("@" & FieldNameInvoiceNo, SqlDbType.VarChar).Value = strInvoiceNo
                ' SQL Server datetime holds only 1753-01-01 through 9999-12-31, so a default Date
                ' (0001-01-01) fails when sent. Values are rounded to .000, .003 or .007 seconds;
                ' for example, 12:00:00.001 is stored as 12:00:00.000.
                scCmd.Parameters.Add("@" & FieldNameTimeStamp, SqlDbType.DateTime).Value = dtTimeStamp
                scCmd.Parameters.Add("@" & FieldNameImage, SqlDbType.Image).Value = abytImage
                If intDeliveryEventID Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = intDeliveryEventID
                End If
                If intReturnID Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = intReturnID
                End If
                If strCompanyName Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = strCompanyName
                End If

                ' Execute query.
                scCmd.ExecuteNonQuery()

            End Using

            ' Get the new key value of the record with a new command on the same connection and transaction
            Using scCmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                ' @@Identity must be read on the same connection and transaction as the INSERT. It
                ' is scoped to the session. A command on a connection with a pending local
                ' transaction must also carry that transaction, or execution throws
                ' InvalidOperationException.
                scCmd.CommandTimeout = 15

                ' Execute the command to get the autonum.
                Return CInt(scCmd.ExecuteScalar())

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Rethrown as is so a thread abort is not turned into an ApplicationException by the
            ' general handler below.
            Throw

        Catch exError As Exception

            ' The original exception, typically a SqlException, is kept as InnerException. Callers
            ' that need the server error number must look there.
            Throw New ApplicationException("clsRalbetoDbPhotos.Insert: " & _
              "Error inserting record to table ""Photos"": " & _
              exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Inserts a record into the "Photos" table in the DB.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object used.</param>
    ''' <param name="stTransaction">The SqlTransaction object used.</param>
    ''' <param name="intPhotoID">
    ''' The value for the PhotoID column (key column) 
    ''' (the new value will be inserted PhotoID column).
    ''' </param>
    ''' <param name="intVehicleID">
    ''' The value for the VehicleID column
    ''' (the new value will be inserted VehicleID column).
    ''' </param>
    ''' <param name="intEmployeeID">
    ''' The value for the EmployeeID column
    ''' (the new value will be inserted EmployeeID column).
    ''' </param>
    ''' <param name="intSource">
    ''' The value for the Source column
    ''' (the new value will be inserted Source column).
    ''' </param>
    ''' <param name="strInvoiceNo">
    ''' The value for the InvoiceNo column
    ''' (the new value will be inserted InvoiceNo column).
    ''' </param>
    ''' <param name="dtTimeStamp">
    ''' The value for the TimeStamp column
    ''' (the new value will be inserted TimeStamp column).
    ''' </param>
    ''' <param name="abytImage">
    ''' The value for the Image column
    ''' (the new value will be inserted Image column).
    ''' </param>
    ''' <param name="intDeliveryEventID">
    ''' The value for the DeliveryEventID column
    ''' (the new value will be inserted DeliveryEventID column).
    ''' </param>
    ''' <param name="intReturnID">
    ''' The value for the ReturnID column
    ''' (the new value will be inserted ReturnID column).
    ''' </param>
    ''' <param name="strCompanyName">
    ''' The value for the CompanyName column
    ''' (the new value will be inserted CompanyName column).
    ''' </param>
    ''' <remarks>
    ''' The autokey value is ignored; the passed value is inserted instead of an
    ''' autogenerated new key.
    ''' </remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPhotoID As Integer, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal intSource As System.Nullable(Of Integer), ByVal strInvoiceNo As String, ByVal dtTimeStamp As Date, ByVal abytImage() As Byte, ByVal intDeliveryEventID As System.Nullable(Of Integer), ByVal intReturnID As System.Nullable(Of Integer), ByVal strCompanyName As String)

        ' When PhotoID is an identity column, SQL Server accepts an explicit value only while
        ' IDENTITY_INSERT is ON for Photos in this session. This method does not switch it, so
        ' that must be done on the same connection beforehand. A duplicate key fails the INSERT
        ' and is wrapped below.
        Try

            ' Compose the SQL query. We leave quoting and literals out (use parameters always).
            Dim strSql As String = "INSERT INTO [Photos] " & _
              "([" & FieldNamePhotoID & "], [" & FieldNameVehicleID & "], [" & FieldNameEmployeeID & "], [" & FieldNameSource & "], [" & FieldNameInvoiceNo & "], [" & _
              FieldNameTimeStamp & "], [" & FieldNameImage & "], [" & FieldNameDeliveryEventID & "], [" & FieldNameReturnID & "], [" & FieldNameCompanyName & "]) " & _
              "VALUES (@" & FieldNamePhotoID & ", @" & FieldNameVehicleID & ", @" & FieldNameEmployeeID & ", @" & FieldNameSource & ", @" & FieldNameInvoiceNo & ", @" & _
              FieldNameTimeStamp & ", @" & FieldNameImage & ", @" & FieldNameDeliveryEventID & ", @" & FieldNameReturnID & ", @" & _
              FieldNameCompanyName & ")"

            ' Create command in a Using block to ensure that the command will be disposed.
            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 15

                ' Add parameters and set values.
                scCmd.Parameters.Add("@" & FieldNamePhotoID, SqlDbType.Int).Value = intPhotoID
                scCmd.Parameters.Add("@" & FieldNameVehicleID, SqlDbType.Int).Value = intVehicleID
                scCmd.Parameters.Add("@" & FieldNameEmployeeID, SqlDbType.Int).Value = intEmployeeID
                If intSource Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = intSource
                End If
                ' strInvoiceNo and abytImage must not be Nothing; only the nullable arguments and
                ' strCompanyName are turned into DBNull.Value.
                scCmd.Parameters.Add("@" & FieldNameInvoiceNo, SqlDbType.VarChar).Value = strInvoiceNo
                ' The same datetime range applies: a Date before 1753-01-01 fails when sent, and
                ' milliseconds are rounded to 1/300 s steps.
                scCmd.Parameters.Add("@" & FieldNameTimeStamp, SqlDbType.DateTime).Value = dtTimeStamp
                scCmd.Parameters.Add("@" & FieldNameImage, SqlDbType.Image).Value = abytImage
                If intDeliveryEventID Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = intDeliveryEventID
                End If
                If intReturnID Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = intReturnID
                End If
                If strCompanyName Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = strCompanyName
                End If

                ' Execute query.
                scCmd.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbPhotos.Insert: " & _
              "Error inserting record to table ""Photos"": " & _
              exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the "Photos" table in the DB.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object used.</param>
    ''' <param name="stTransaction">The SqlTransaction object used.</param>
    ''' <param name="drRow">
    ''' A DataRow containing the columns (PhotoID is ignored)
    ''' used to insert the record.
    ''' </param>
    ''' <remarks>
    ''' The autokey column is ignored in the DataRow; the new autokey value inserted
    ''' will be set as the value for the autokey column in the DataRow. 
    ''' </remarks>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDbPhotos.clsRalbetoDrPhotos)

        ' Inserts the row's values (its PhotoID is not sent) and writes the generated key back
        ' into the row's PhotoID. Runs on the caller's connection and transaction and never
        ' commits.
        Try

            ' Compose the SQL query. We leave quoting and literals out (use parameters always).
            Dim strSql As String = "INSERT INTO [Photos] " & _
              "([" & FieldNameVehicleID & "], [" & FieldNameEmployeeID & "], [" & FieldNameSource & "], [" & FieldNameInvoiceNo & "], [" & _
              FieldNameTimeStamp & "], [" & FieldNameImage & "], [" & FieldNameDeliveryEventID & "], [" & FieldNameReturnID & "], [" & FieldNameCompanyName & "]) " & _
              "VALUES (@" & FieldNameVehicleID & ", @" & FieldNameEmployeeID & ", @" & FieldNameSource & ", @" & FieldNameInvoiceNo & ", @" & _
              FieldNameTimeStamp & ", @" & FieldNameImage & ", @" & FieldNameDeliveryEventID & ", @" & FieldNameReturnID & ", @" & _
              FieldNameCompanyName & ")"

            ' Create command in a Using block to ensure that the command will be disposed.
            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 15

                ' Add parameters and set values.
                scCmd.Parameters.Add("@" & FieldNameVehicleID, SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                scCmd.Parameters.Add("@" & FieldNameEmployeeID, SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                ' The DataRow indexer already returns DBNull.Value for NULL columns, so no
                ' Nothing-to-DBNull mapping is needed here, unlike the overloads that take
                ' separate values.
                scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = drRow(FieldNameSource)
                scCmd.Parameters.Add("@" & FieldNameInvoiceNo, SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
                scCmd.Parameters.Add("@" & FieldNameTimeStamp, SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
                scCmd.Parameters.Add("@" & FieldNameImage, SqlDbType.Image).Value = drRow(FieldNameImage)
                scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = drRow(FieldNameDeliveryEventID)
                scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = drRow(FieldNameReturnID)
                scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

                ' Execute query.
                scCmd.ExecuteNonQuery()

            End Using

            ' Get the new key value of the record with a new command on the same connection and transaction
            Using scCmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                ' The Decimal from @@Identity is written straight into the row, and the DataRow
                ' converts it to the PhotoID column's type on assignment. A NULL result stores
                ' DBNull in the row instead of failing here.
                scCmd.CommandTimeout = 15

                ' Execute the command to get the autonum and store it in the DataRow column
                drRow(FieldNamePhotoID) = scCmd.ExecuteScalar()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbPhotos.InsertAutoKeys: " & _
              "Error inserting record to table ""Photos"": " & _
              exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the "Photos" table in the DB.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object used.</param>
    ''' <param name="stTransaction">The SqlTransaction object used.</param>
    ''' <param name="drRow">
    ''' A DataRow containing the columns (including the key value)
    ''' used to insert the record.
    ''' </param>
    ''' <remarks>
    ''' The autokey value is ignored; the passed value is inserted instead of an
    ''' autogenerated new key.
    ''' </remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDbPhotos.clsRalbetoDrPhotos)

        ' Writes the row's PhotoID explicitly, with the same IDENTITY_INSERT requirement as the
        ' Insert overload that takes intPhotoID. Runs on the caller's open connection and
        ' transaction, and never commits.
        Try

            ' Compose the SQL query. We leave quoting and literals out (use parameters always).
            Dim strSql As String = "INSERT INTO [Photos] " & _
              "([" & FieldNamePhotoID & "], [" & FieldNameVehicleID & "], [" & FieldNameEmployeeID & "], [" & FieldNameSource & "], [" & FieldNameInvoiceNo & "], [" & _
              FieldNameTimeStamp & "], [" & FieldNameImage & "], [" & FieldNameDeliveryEventID & "], [" & FieldNameReturnID & "], [" & FieldNameCompanyName & "]) " & _
              "VALUES (@" & FieldNamePhotoID & ", @" & FieldNameVehicleID & ", @" & FieldNameEmployeeID & ", @" & FieldNameSource & ", @" & FieldNameInvoiceNo & ", @" & _
              FieldNameTimeStamp & ", @" & FieldNameImage & ", @" & FieldNameDeliveryEventID & ", @" & FieldNameReturnID & ", @" & _
              FieldNameCompanyName & ")"

            ' Create command in a Using block to ensure that the command will be disposed.
            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 15

                ' Add parameters and set values.
                scCmd.Parameters.Add("@" & FieldNamePhotoID, SqlDbType.Int).Value = drRow(FieldNamePhotoID)
                scCmd.Parameters.Add("@" & FieldNameVehicleID, SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                scCmd.Parameters.Add("@" & FieldNameEmployeeID, SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = drRow(FieldNameSource)
                scCmd.Parameters.Add("@" & FieldNameInvoiceNo, SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
                scCmd.Parameters.Add("@" & FieldNameTimeStamp, SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
                scCmd.Parameters.Add("@" & FieldNameImage, SqlDbType.Image).Value = drRow(FieldNameImage)
                scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = drRow(FieldNameDeliveryEventID)
                scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = drRow(FieldNameReturnID)
                scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

                ' Execute query.
                scCmd.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbPhotos.Insert: " & _
              "Error inserting record to table ""Photos"": " & _
              exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the "Photos" table in the DB.
    ''' </summary>
    ''' <param name="intPhotoID">
    ''' The value of the PhotoID column (key column) specifying the record.
    ''' </param>
    ''' <param name="intVehicleID">
    ''' The new value for the VehicleID column
    ''' (value of VehicleID column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="intEmployeeID">
    ''' The new value for the EmployeeID column
    ''' (value of EmployeeID column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="intSource">
    ''' The new value for the Source column
    ''' (value of Source column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="strInvoiceNo">
    ''' The new value for the InvoiceNo column
    ''' (value of InvoiceNo column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="dtTimeStamp">
    ''' The new value for the TimeStamp column
    ''' (value of TimeStamp column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="abytImage">
    ''' The new value for the Image column
    ''' (value of Image column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="intDeliveryEventID">
    ''' The new value for the DeliveryEventID column
    ''' (value of DeliveryEventID column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="intReturnID">
    ''' The new value for the ReturnID column
    ''' (value of ReturnID column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="strCompanyName">
    ''' The new value for the CompanyName column
    ''' (value of CompanyName column will be updated to this value in the DB).
    ''' </param>
    Friend Shared Sub Update(ByVal intPhotoID As Integer, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal intSource As System.Nullable(Of Integer), ByVal strInvoiceNo As String, ByVal dtTimeStamp As Date, ByVal abytImage() As Byte, ByVal intDeliveryEventID As System.Nullable(Of Integer), ByVal intReturnID As System.Nullable(Of Integer), ByVal strCompanyName As String)

        ' Opens its own connection without a transaction, so the UPDATE commits on its own and
        ' cannot be rolled back with other work. If no row has the given PhotoID, nothing changes
        ' and no error is raised; the affected row count is discarded.
        Try

            ' Compose the SQL query. Parameters are used for values always. Identifiers are
            ' delimited with SQL Server identifier delimiters ([ ]).
            Dim strSql As String = "UPDATE [Photos] SET " & _
              "[" & FieldNameVehicleID & "] = @" & FieldNameVehicleID & ", [" & _
              FieldNameEmployeeID & "] = @" & FieldNameEmployeeID & ", [" & _
              FieldNameSource & "] = @" & FieldNameSource & ", [" & _
              FieldNameInvoiceNo & "] = @" & FieldNameInvoiceNo & ", [" & _
              FieldNameTimeStamp & "] = @" & FieldNameTimeStamp & ", [" & _
              FieldNameImage & "] = @" & FieldNameImage & ", [" & _
              FieldNameDeliveryEventID & "] = @" & FieldNameDeliveryEventID & ", [" & _
              FieldNameReturnID & "] = @" & FieldNameReturnID & ", [" & _
              FieldNameCompanyName & "] = @" & FieldNameCompanyName & _
              " WHERE [" & FieldNamePhotoID & "] = @" & FieldNamePhotoID

            ' Create connection in a Using block to ensure that the connection will be disposed.
            Using scConnection As New SqlConnection(
             modGlobals.Connection.RalbetoConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command and use the opened connection.
                Using scCmd As New SqlCommand(strSql, scConnection)

                    scCmd.CommandTimeout = 15

                    ' Add parameters and set values.
                    scCmd.Parameters.Add("@" & FieldNamePhotoID, SqlDbType.Int).Value = intPhotoID
                    ' Every column is overwritten. A Nothing nullable argument writes NULL rather
                    ' than keeping the stored value, and the Image is rewritten on every call.
                    scCmd.Parameters.Add("@" & FieldNameVehicleID, SqlDbType.Int).Value = intVehicleID
                    scCmd.Parameters.Add("@" & FieldNameEmployeeID, SqlDbType.Int).Value = intEmployeeID
                    If intSource Is Nothing Then
                        scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = intSource
                    End If
                    ' strInvoiceNo and abytImage must not be Nothing, or the UPDATE fails with a
                    ' missing parameter. To clear a column, use the overload that takes
                    ' SqlParameters with DBNull.Value.
                    scCmd.Parameters.Add("@" & FieldNameInvoiceNo, SqlDbType.VarChar).Value = strInvoiceNo
                    ' The datetime range and rounding apply: a default Date fails, and
                    ' 10:15:30.005 is stored as 10:15:30.007.
                    scCmd.Parameters.Add("@" & FieldNameTimeStamp, SqlDbType.DateTime).Value = dtTimeStamp
                    scCmd.Parameters.Add("@" & FieldNameImage, SqlDbType.Image).Value = abytImage
                    If intDeliveryEventID Is Nothing Then
                        scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = intDeliveryEventID
                    End If
                    If intReturnID Is Nothing Then
                        scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = intReturnID
                    End If
                    If strCompanyName Is Nothing Then
                        scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = strCompanyName
                    End If

                    ' Execute query.
                    scCmd.ExecuteNonQuery()

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbPhotos.Update: " & _
              "Error updating record in table ""Photos"": " & _
              exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the "Photos" table in the DB.
    ''' </summary>
    ''' <param name="drRow">
    ''' a DataRow from the "clsRalbetoDrPhotos" typed DataTable specifying the record
    ''' (and the values to write for each column).
    ''' </param>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDbPhotos.clsRalbetoDrPhotos)

        ' Opens its own connection and commits on its own. It overwrites every column from the
        ' row, and an unknown PhotoID updates zero rows without error.
        Try

            ' Compose the SQL query. Parameters are used for values always. Identifiers are
            ' delimited with SQL Server identifier delimiters ([ ]).
            Dim strSql As String = "UPDATE [Photos] SET " & _
              "[" & FieldNameVehicleID & "] = @" & FieldNameVehicleID & ", [" & _
              FieldNameEmployeeID & "] = @" & FieldNameEmployeeID & ", [" & _
              FieldNameSource & "] = @" & FieldNameSource & ", [" & _
              FieldNameInvoiceNo & "] = @" & FieldNameInvoiceNo & ", [" & _
              FieldNameTimeStamp & "] = @" & FieldNameTimeStamp & ", [" & _
              FieldNameImage & "] = @" & FieldNameImage & ", [" & _
              FieldNameDeliveryEventID & "] = @" & FieldNameDeliveryEventID & ", [" & _
              FieldNameReturnID & "] = @" & FieldNameReturnID & ", [" & _
              FieldNameCompanyName & "] = @" & FieldNameCompanyName & _
              " WHERE [" & FieldNamePhotoID & "] = @" & FieldNamePhotoID

            ' Create connection in a Using block to ensure that the connection will be disposed.
            Using scConnection As New SqlConnection(
             modGlobals.Connection.RalbetoConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command and use the opened connection.
                Using scCmd As New SqlCommand(strSql, scConnection)

                    scCmd.CommandTimeout = 15

                    ' Add parameters and set values.
                    scCmd.Parameters.Add("@" & FieldNamePhotoID, SqlDbType.Int).Value = drRow(FieldNamePhotoID)
                    scCmd.Parameters.Add("@" & FieldNameVehicleID, SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                    scCmd.Parameters.Add("@" & FieldNameEmployeeID, SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                    ' Values come straight from the row, and NULL columns arrive as DBNull.Value
                    ' and are written as NULL.
                    scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = drRow(FieldNameSource)
                    scCmd.Parameters.Add("@" & FieldNameInvoiceNo, SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
                    scCmd.Parameters.Add("@" & FieldNameTimeStamp, SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
                    scCmd.Parameters.Add("@" & FieldNameImage, SqlDbType.Image).Value = drRow(FieldNameImage)
                    scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = drRow(FieldNameDeliveryEventID)
                    scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = drRow(FieldNameReturnID)
                    scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

                    ' Execute query.
                    scCmd.ExecuteNonQuery()

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbPhotos.Update: " & _
              "Error updating record in table ""Photos"": " & _
              exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the "Photos" table in the DB.
    ''' </summary>
    ''' <param name="intPhotoID">
    ''' The primary key value of the record.
    ''' </param>
    ''' <param name="aspParams">
    ''' (name/value pairs for the columns to update in the record).
    ''' </param>
    Friend Shared Sub Update(ByVal intPhotoID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        ' Preconditions for the parameter list. Pass at least one parameter; with none the SET
        ' list is empty and the server rejects "UPDATE [Photos] SET  WHERE ...". No parameter may
        ' be named @PhotoID, because this method adds that name for the WHERE clause. Naming the
        ' same column twice makes the server reject the SET clause.
        Try

            ' A string that will contain name/value pairs in the form of:
            ' Name1 = @Name1, Name2 = @Name2, etc.
            Dim strColumnValuePairs As String

            ' Make a list of strings which each contain a name/value pair
            ' in the form of [Name] = @Name.
            ' The value is expected to be a parameter name and the parameters are expected
            ' to be added later when the parameter values are available.
            Dim lstColumnValuePairs As New List(Of String)
            ' Worked example: parameters "@Source" and "@InvoiceNo" give "UPDATE [Photos] SET
            ' [Source] = @Source, [InvoiceNo] = @InvoiceNo WHERE [PhotoID] = @PhotoID". The column
            ' name is the parameter name with its leading @ characters removed, so each parameter
            ' name must match a column of Photos.
            For Each spParam As SqlParameter In aspParams

                ' Parameter name must start with @ (literals not allowed).
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This check runs before any connection is opened, so nothing reaches the
                    ' server. The exception is caught by the outer handler and wrapped again, so
                    ' the caller sees it behind the "clsRalbetoDbPhotos.Update: Error updating record
                    ' in table "Photos": " prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add name/value pair that looks like: [column1Name] = @column1Value. Trim the 
                ' leading @ from the parameter name before adding it to the list, place 
                ' delimiting brackets around the column name (only).
                lstColumnValuePairs.Add("[" & spParam.ParameterName.TrimStart({CChar("@")}) & "] = " & spParam.ParameterName)

            Next spParam

            ' Take the name/value pairs and make a comma delimited string with all the name/value
            ' pairs that will be used in the UPDATE statement.
            strColumnValuePairs = String.Join(", ", lstColumnValuePairs.ToArray)

            ' Compose the SQL query. Column values are provided as parameters.
            ' Since the command text is built at runtime, we must make sure that we
            ' use SQL Server identifier delimiters ([ ]) instead of escaping identifiers ourselves.
            Dim strSql As String = "UPDATE [Photos] SET " & strColumnValuePairs & _
              " WHERE [" & FieldNamePhotoID & "] = @" & FieldNamePhotoID

            ' Create connection in a Using block to ensure that the connection will be disposed.
            Using scConnection As New SqlConnection(
             modGlobals.Connection.RalbetoConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command and use the opened connection.
                Using scCmd As New SqlCommand(strSql, scConnection)

                    ' A timeout or failure here leaves the UPDATE not applied, since no
                    ' transaction spans it. The Using block still disposes the connection.
                    scCmd.CommandTimeout = 15

                    ' Add parameters and set values.
                    scCmd.Parameters.Add("@" & FieldNamePhotoID, SqlDbType.Int).Value = intPhotoID
                    ' The caller's parameters keep their own SqlDbType, or the type SqlClient
                    ' infers from the value when none was set. A parameter whose Value is Nothing
                    ' counts as not supplied and the statement fails. Use DBNull.Value to write
                    ' NULL. Order does not matter because parameters bind by name.
                    scCmd.Parameters.AddRange(aspParams)

                    ' Execute query.
                    scCmd.ExecuteNonQuery()

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbPhotos.Update: " & _
              "Error updating record in table ""Photos"": " & _
              exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the "Photos" table in the DB.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object used.</param>
    ''' <param name="intPhotoID">
    ''' The value of the PhotoID column (key column) specifying the record.
    ''' </param>
    ''' <param name="intVehicleID">
    ''' The new value for the VehicleID column
    ''' (value of VehicleID column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="intEmployeeID">
    ''' The new value for the EmployeeID column
    ''' (value of EmployeeID column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="intSource">
    ''' The new value for the Source column
    ''' (value of Source column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="strInvoiceNo">
    ''' The new value for the InvoiceNo column
    ''' (value of InvoiceNo column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="dtTimeStamp">
    ''' The new value for the TimeStamp column
    ''' (value of TimeStamp column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="abytImage">
    ''' The new value for the Image column
    ''' (value of Image column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="intDeliveryEventID">
    ''' The new value for the DeliveryEventID column
    ''' (value of DeliveryEventID column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="intReturnID">
    ''' The new value for the ReturnID column
    ''' (value of ReturnID column will be updated to this value in the DB).
    ''' </param>
    ''' <param name="strCompanyName">
    ''' The new value for the CompanyName column
    ''' (value of CompanyName column will be updated to this value in the DB).
    ''' </param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intPhotoID As Integer, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal intSource As System.Nullable(Of Integer), ByVal strInvoiceNo As String, ByVal dtTimeStamp As Date, ByVal abytImage() As Byte, ByVal intDeliveryEventID As System.Nullable(Of Integer), ByVal intReturnID As System.Nullable(Of Integer), ByVal strCompanyName As String)

        ' The connection must already be open, and it is left open. It must not have a pending
        ' local transaction, because this command is created without one and execution would throw
        ' InvalidOperationException.
        Try

            ' Compose the SQL query. Parameters are used for values always. Identifiers are
            ' delimited with SQL Server identifier delimiters ([ ]).
            Dim strSql As String = "UPDATE [Photos] SET " & _
              "[" & FieldNameVehicleID & "] = @" & FieldNameVehicleID & ", [" & _
              FieldNameEmployeeID & "] = @" & FieldNameEmployeeID & ", [" & _
              FieldNameSource & "] = @" & FieldNameSource & ", [" & _
              FieldNameInvoiceNo & "] = @" & FieldNameInvoiceNo & ", [" & _
              FieldNameTimeStamp & "] = @" & FieldNameTimeStamp & ", [" & _
              FieldNameImage & "] = @" & FieldNameImage & ", [" & _
              FieldNameDeliveryEventID & "] = @" & FieldNameDeliveryEventID & ", [" & _
              FieldNameReturnID & "] = @" & FieldNameReturnID & ", [" & _
              FieldNameCompanyName & "] = @" & FieldNameCompanyName & _
              " WHERE [" & FieldNamePhotoID & "] = @" & FieldNamePhotoID

            ' Create command from the connection.
            Using scCmd As New SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 15

                ' Add parameters and set values.
                scCmd.Parameters.Add("@" & FieldNamePhotoID, SqlDbType.Int).Value = intPhotoID
                scCmd.Parameters.Add("@" & FieldNameVehicleID, SqlDbType.Int).Value = intVehicleID
                scCmd.Parameters.Add("@" & FieldNameEmployeeID, SqlDbType.Int).Value = intEmployeeID
                If intSource Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = intSource
                End If
                scCmd.Parameters.Add("@" & FieldNameInvoiceNo, SqlDbType.VarChar).Value = strInvoiceNo
                ' The datetime range applies here too: a Date outside 1753-01-01 through
                ' 9999-12-31 fails when sent.
                scCmd.Parameters.Add("@" & FieldNameTimeStamp, SqlDbType.DateTime).Value = dtTimeStamp
                scCmd.Parameters.Add("@" & FieldNameImage, SqlDbType.Image).Value = abytImage
                If intDeliveryEventID Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = intDeliveryEventID
                End If
                If intReturnID Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = intReturnID
                End If
                If strCompanyName Is Nothing Then
                    scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = strCompanyName
                End If

                ' Execute query.
                scCmd.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbPhotos.Update: " & _
              "Error updating record in table ""Photos"": " & _
              exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the "Photos" table in the DB.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object used.</param>
    ''' <param name="drRow">
    ''' a DataRow from the "clsRalbetoDrPhotos" typed DataTable specifying the record
    ''' (and the values to write for each column).
    ''' </param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbPhotos.clsRalbetoDrPhotos)

        ' The connection must be open and have no pending local transaction; it is not closed
        ' here. Every column is overwritten from the row, and an unknown PhotoID updates zero rows
        ' silently.
        Try

            ' Compose the SQL query. Parameters are used for values always. Identifiers are
            ' delimited with SQL Server identifier delimiters ([ ]).
            Dim strSql As String = "UPDATE [Photos] SET " & _
              "[" & FieldNameVehicleID & "] = @" & FieldNameVehicleID & ", [" & _
              FieldNameEmployeeID & "] = @" & FieldNameEmployeeID & ", [" & _
              FieldNameSource & "] = @" & FieldNameSource & ", [" & _
              FieldNameInvoiceNo & "] = @" & FieldNameInvoiceNo & ", [" & _
              FieldNameTimeStamp & "] = @" & FieldNameTimeStamp & ", [" & _
              FieldNameImage & "] = @" & FieldNameImage & ", [" & _
              FieldNameDeliveryEventID & "] = @" & FieldNameDeliveryEventID & ", [" & _
              FieldNameReturnID & "] = @" & FieldNameReturnID & ", [" & _
              FieldNameCompanyName & "] = @" & FieldNameCompanyName & _
              " WHERE [" & FieldNamePhotoID & "] = @" & FieldNamePhotoID

            ' Create command from the connection.
            Using scCmd As New SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 15

                ' Add parameters and set values.
                scCmd.Parameters.Add("@" & FieldNamePhotoID, SqlDbType.Int).Value = drRow(FieldNamePhotoID)
                scCmd.Parameters.Add("@" & FieldNameVehicleID, SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                scCmd.Parameters.Add("@" & FieldNameEmployeeID, SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                ' NULL columns in the row arrive as DBNull.Value and are written as NULL.
                scCmd.Parameters.Add("@" & FieldNameSource, SqlDbType.Int).Value = drRow(FieldNameSource)
                scCmd.Parameters.Add("@" & FieldNameInvoiceNo, SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
                scCmd.Parameters.Add("@" & FieldNameTimeStamp, SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
                scCmd.Parameters.Add("@" & FieldNameImage, SqlDbType.Image).Value = drRow(FieldNameImage)
                scCmd.Parameters.Add("@" & FieldNameDeliveryEventID, SqlDbType.Int).Value = drRow(FieldNameDeliveryEventID)
                scCmd.Parameters.Add("@" & FieldNameReturnID, SqlDbType.Int).Value = drRow(FieldNameReturnID)
                scCmd.Parameters.Add("@" & FieldNameCompanyName, SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

                ' Execute query.
                scCmd.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbPhotos.Update: " & _
              "Error updating record in table ""Photos"": " & _
              exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the "Photos" table in the DB.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object used.</param>
    ''' <param name="intPhotoID">
    ''' The primary key value of the record.
    ''' </param>
    ''' <param name="aspParams">
    ''' (name/value pairs for the columns to update in the record).
    ''' </param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intPhotoID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        ' Same parameter list rules as the overload that opens its own connection: at least one
        ' parameter, none named @PhotoID, no column twice, and no SqlParameter instance already
        ' held by another command.
        Try

            ' A string that will contain name/value pairs in the form of:
            ' Name1 = @Name1, Name2 = @Name2, etc.
            Dim strColumnValuePairs As String

            ' Make a list of strings which each contain a name/value pair
            ' in the form of [Name] = @Name.
            ' The value is expected to be a parameter name and the parameters are expected
            ' to be added later when the parameter values are available.
            Dim lstColumnValuePairs As New List(Of String)
            ' Each parameter becomes "[Name] = @Name". For example, "@ReturnID" becomes
            ' "[ReturnID] = @ReturnID", so the parameter name must equal a column name of Photos
            ' apart from the leading @.
            For Each spParam As SqlParameter In aspParams

                ' Parameter name must start with @ (literals not allowed).
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown before the command is created, so nothing is sent on the caller's
                    ' connection. The outer catch wraps this exception with the usual Update
                    ' prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add name/value pair that looks like: [column1Name] = @column1Value. Trim the 
                ' leading @ from the parameter name before adding it to the list, place 
                ' delimiting brackets around the column name (only).
                lstColumnValuePairs.Add("[" & spParam.ParameterName.TrimStart({CChar("@")}) & "] = " & spParam.ParameterName)

            Next spParam

            ' Take the name/value pairs and make a comma delimited string with all the name/value
            ' pairs that will be used in the UPDATE statement.
            strColumnValuePairs = String.Join(", ", lstColumnValuePairs.ToArray)

            ' Compose the SQL query. Column values are provided as parameters.
            ' Since the command text is built at runtime, we must make sure that we
            ' use SQL Server identifier delimiters ([ ]) instead of escaping identifiers ourselves.
            Dim strSql As String = "UPDATE [Photos] SET " & strColumnValuePairs & _
              " WHERE [" & FieldNamePhotoID & "] = @" & FieldNamePhotoID

            ' Create command from the connection.
            Using scCmd As New SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 15

                ' Add parameters and set values.
                scCmd.Parameters.Add("@" & FieldNamePhotoID, SqlDbType.Int).Value = intPhotoID
                ' Bound by name after @PhotoID. A Value of Nothing counts as not supplied and
                ' fails the statement; DBNull.Value writes NULL.
                scCmd.Parameters.AddRange(aspParams)

                ' Execute query.
                scCmd.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbPhotos.Update: " & _
              "Error updating record in table ""Photos"": " & _
              exError.Message, exError)

        End Try

    End Sub

End Class
