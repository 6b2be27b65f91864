' Reads and updates rows of the SQL Server [Photos] table through Shared methods only. The Update
' overloads run on a connection and transaction that the caller has already opened. The GetDataRow
' and GetDataTable methods open their own connection from
' modGlobals.Connection.RalbetoConnectionString and fill a new clsRalbetoDtPhotos. The filtered
' variants turn each SqlParameter name such as "@VehicleID" into a "[VehicleID]" condition joined
' with AND, and the Like variants use LIKE instead of = for string values. Every method rethrows
' ThreadAbortException unchanged and wraps any other exception in an ApplicationException whose
' message names the [Photos] table and whose inner exception is the original error.
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPhotos

#Region "Field Name Constants"
#End Region

#Region "Update Methods"
  ''' <summary>
  ''' Writes every non-key column of one [Photos] row from the arguments. The nullable arguments and
  ''' strCompanyName become SQL NULL when they are Nothing. The command is built on the caller's
  ''' connection and transaction, so the connection must already be open, and commit or rollback
  ''' stays with the caller.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                           ByVal intPhotoID As Integer, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, _
                           ByVal intSource As Integer?, ByVal strInvoiceNo As String, ByVal dtTimeStamp As Date, ByVal abytImage() As Byte, _
                           ByVal intDeliveryEventID As Integer?, ByVal intReturnID As Integer?, ByVal strCompanyName As String)

    Try
      ' PhotoID appears only in the WHERE clause, so the key itself is never changed. All nine
      ' other columns are overwritten, so a caller that wants to keep a value must pass the
      ' current one back in.
      Dim strSQLStatement As String = "UPDATE [Photos] " & _
                                 "SET [VehicleID] = @VehicleID, " & _
                                 "[EmployeeID] = @EmployeeID, " & _
                                 "[Source] = @Source, " & _
                                 "[InvoiceNo] = @InvoiceNo, " & _
                                 "[TimeStamp] = @TimeStamp, " & _
                                 "[Image] = @Image, " & _
                                 "[DeliveryEventID] = @DeliveryEventID, " & _
                                 "[ReturnID] = @ReturnID, " & _
                                 "[CompanyName] = @CompanyName " & _
                                 "WHERE [PhotoID] = @PhotoID"
      ' When a connection has a pending local transaction, ADO.NET requires the command to carry
      ' that transaction, so stTransaction must be the one open on scConnection.
      Using cmdUpdate As New SqlCommand(strSQLStatement, scConnection, stTransaction)
        cmdUpdate.CommandTimeout = 15      ' seconds
        ' The parameters are bound by name, so the order they are added in does not have to match
        ' their order in the SQL text.
        cmdUpdate.Parameters.Add("@PhotoID", SqlDbType.Int).Value = intPhotoID
        cmdUpdate.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
        cmdUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
        ' An empty Integer? is sent as DBNull.Value so the column is stored as SQL NULL. When it
        ' has a value, for example 3, the boxed Integer 3 is sent.
        If intSource Is Nothing Then
          cmdUpdate.Parameters.Add("@Source", SqlDbType.Int).Value = DBNull.Value
        Else
          cmdUpdate.Parameters.Add("@Source", SqlDbType.Int).Value = intSource
        End If
        cmdUpdate.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
        cmdUpdate.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
        ' The byte array is sent whole as an Image (binary) value.
        cmdUpdate.Parameters.Add("@Image", SqlDbType.Image).Value = abytImage
        If intDeliveryEventID Is Nothing Then
          cmdUpdate.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = DBNull.Value
        Else
          cmdUpdate.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
        End If
        If intReturnID Is Nothing Then
          cmdUpdate.Parameters.Add("@ReturnID", SqlDbType.Int).Value = DBNull.Value
        Else
          cmdUpdate.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
        End If
        ' A Nothing company name is stored as SQL NULL rather than being sent with no value.
        If strCompanyName Is Nothing Then
          cmdUpdate.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdUpdate.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
        End If

        ' The affected-row count is discarded, so a PhotoID that matches no row ends without any
        ' error.
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      ' This clause comes before the general Exception clause so that a thread abort is rethrown
      ' as it is instead of being wrapped. Visual Basic uses the first Catch that matches.
      Throw

    Catch exError As Exception
      ' Any other failure, including a command timeout after 15 seconds, comes back as an
      ' ApplicationException that keeps the original exception as InnerException.
      Throw New ApplicationException("clsRalbetoDbPhotos.Update: Error updating record in table ""Photos"": " & exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' Does the same full update as the overload above, but reads each value from a typed row through
  ''' the FieldName constants. A column holding DBNull in the row passes straight through as SQL
  ''' NULL without any conversion.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                           ByVal drRow As clsRalbetoDrPhotos)

    Try
      Dim strSQLStatement As String = "UPDATE [Photos] " & _
                               "SET [VehicleID] = @VehicleID, " & _
                               "[EmployeeID] = @EmployeeID, " & _
                               "[Source] = @Source, " & _
                               "[InvoiceNo] = @InvoiceNo, " & _
                               "[TimeStamp] = @TimeStamp, " & _
                               "[Image] = @Image, " & _
                               "[DeliveryEventID] = @DeliveryEventID, " & _
                               "[ReturnID] = @ReturnID, " & _
                               "[CompanyName] = @CompanyName " & _
                               "WHERE [PhotoID] = @PhotoID"
      Using cmdUpdate As New SqlCommand(strSQLStatement, scConnection, stTransaction)
        cmdUpdate.CommandTimeout = 15      ' seconds
        ' The WHERE key comes from the row's own PhotoID value, so the row must already carry the
        ' key of the record to overwrite.
        cmdUpdate.Parameters.Add("@PhotoID", SqlDbType.Int).Value = drRow.Item(FieldNamePhotoID)
        cmdUpdate.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow.Item(FieldNameVehicleID)
        cmdUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
        cmdUpdate.Parameters.Add("@Source", SqlDbType.Int).Value = drRow.Item(FieldNameSource)    ' Can be Nothing (SQL NULL).
        cmdUpdate.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameInvoiceNo)
        cmdUpdate.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow.Item(FieldNameTimeStamp)
        cmdUpdate.Parameters.Add("@Image", SqlDbType.Image).Value = drRow.Item(FieldNameImage)
        cmdUpdate.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = drRow.Item(FieldNameDeliveryEventID)    ' Can be Nothing (SQL NULL).
        cmdUpdate.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow.Item(FieldNameReturnID)    ' Can be Nothing (SQL NULL).
        cmdUpdate.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyName)   ' Can be Nothing (SQL NULL).
        ' As in the overload above, an update that matches no row does not raise an error.
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.Update: Error updating record in table ""Photos"": " & exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' Updates only the columns named by aspParams, for the row whose key is intPhotoID. Each
  ''' parameter name, minus its "@", is taken as the column name.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                           ByVal intPhotoID As Integer, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSetFields As New List(Of String)

    Try
      ' Next, validate parameters are in proper format.
      Dim strSQLStatement As String
      ' Each name is checked before any SQL runs, so one badly named parameter aborts the whole
      ' update with nothing sent to the server.
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' For example, New SqlParameter("@InvoiceNo", "A12") adds "[InvoiceNo] = @InvoiceNo", and
        ' the value itself stays in the parameter rather than in the SQL text.
        strSetFields.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
      Next spParameter
      ' With two parameters the statement reads "UPDATE [Photos] SET [InvoiceNo] = @InvoiceNo,
      ' [Source] = @Source WHERE [PhotoID] = @PhotoID". With none, the SET list is empty, the
      ' server rejects the statement, and the error is wrapped below.
      strSQLStatement = "UPDATE [Photos] " & _
                               "SET " & String.Join(", ", strSetFields.ToArray) & " " & _
                               "WHERE [PhotoID] = @PhotoID"
      Using cmdUpdate As New SqlCommand(strSQLStatement, scConnection, stTransaction)
        cmdUpdate.CommandTimeout = 15      ' seconds
        cmdUpdate.Parameters.Add("@PhotoID", SqlDbType.Int).Value = intPhotoID
        ' ADO.NET lets a SqlParameter belong to only one parameter collection, so callers should
        ' build new parameter objects for each call rather than reuse ones already added to
        ' another command.
        cmdUpdate.Parameters.AddRange(aspParams)
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.Update: Error updating record in table ""Photos"": " & exError.Message, exError)

    End Try
  End Sub
#End Region

#Region "GetDataRow Methods"
  ' NOTE: The connection is closed by these functions and must be re-opened before accessing any properties
  Friend Shared Function GetDataRow() As clsRalbetoDrPhotos

    ' Stays Nothing when the query returns no rows, which is how callers can tell that nothing was
    ' found.
    Dim drPhotos As clsRalbetoDrPhotos = Nothing
    Try
      ' There is no WHERE clause, so the whole table, images included, is read just to return its
      ' first row.
      Dim strSQLStatement As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                         "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                         "FROM [Photos]"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdSelect As New SqlCommand(strSQLStatement, scConnection)
          cmdSelect.CommandTimeout = 15      ' seconds
          Using adData As New SqlDataAdapter(cmdSelect)
            Using dtData As New clsRalbetoDtPhotos
              adData.Fill(dtData)
              ' With no ORDER BY, which row counts as first is left to the server.
              If dtData.Rows.Count > 0 Then
                ' The cast relies on clsRalbetoDtPhotos producing clsRalbetoDrPhotos rows. Any other row
                ' type raises InvalidCastException, which is wrapped below.
                drPhotos = CType(dtData.Rows(0), clsRalbetoDrPhotos)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & exError.Message, exError)

    End Try

    Return drPhotos
  End Function

  ' Get a single row based on field/value pairs passed as parameters to the function
  ' NOTE: The connection is closed by these functions and must be re-opened before accessing any properties
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPhotos

    Dim drPhotos As clsRalbetoDrPhotos = Nothing
    Try
      ' First, validate parameters are in proper format
      Dim strWhereClause As New List(Of String)
      Dim strSQLStatement As String
      strSQLStatement = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                         "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                         "FROM [Photos]"
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' For example, @VehicleID = 7 and @EmployeeID = 2 give "WHERE [VehicleID] = @VehicleID AND
        ' [EmployeeID] = @EmployeeID".
        strWhereClause.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
      Next SpParameter
      ' An empty ParamArray adds no WHERE clause, so the call acts like the parameterless
      ' GetDataRow.
      If strWhereClause.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdSelect As New SqlCommand(strSQLStatement, scConnection)
          cmdSelect.CommandTimeout = 15      ' seconds
          ' A parameter whose value is DBNull.Value makes its condition "= NULL", which under
          ' standard SQL NULL rules matches no row.
          cmdSelect.Parameters.AddRange(aspParams)
          Using adData As New SqlDataAdapter(cmdSelect)
            Using dtData As New clsRalbetoDtPhotos
              adData.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                ' If several rows match, only the first one is returned, and with no ORDER BY the
                ' server decides which one that is.
                drPhotos = CType(dtData.Rows(0), clsRalbetoDrPhotos)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & exError.Message, exError)

    End Try

    Return drPhotos
  End Function

  ' Get a single row with LIKE semantics for string fields, based on field/value pairs passed as parameters to the function
  ' NOTE: The connection is closed by these functions and must be re-opened before accessing any properties
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPhotos

    Dim drPhotos As clsRalbetoDrPhotos = Nothing
    Try
      ' First, validate parameters are in proper format
      Dim strWhereClause As New List(Of String)
      Dim strSQLStatement As String
      strSQLStatement = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                         "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                         "FROM [Photos]"
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' For example, @InvoiceNo = "INV%" gives "[InvoiceNo] LIKE @InvoiceNo" and matches any
        ' invoice starting with INV, while @VehicleID = 7 stays "[VehicleID] = @VehicleID". A
        ' string value with no wildcard acts much like an equality test.
        If TypeOf (spParameter.Value) Is String Then
          strWhereClause.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          strWhereClause.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next SpParameter
      If strWhereClause.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdSelect As New SqlCommand(strSQLStatement, scConnection)
          cmdSelect.CommandTimeout = 15      ' seconds
          cmdSelect.Parameters.AddRange(aspParams)
          Using adData As New SqlDataAdapter(cmdSelect)
            Using dtData As New clsRalbetoDtPhotos
              adData.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                ' Only the first match is returned, so a broad pattern can hide other matching
                ' rows.
                drPhotos = CType(dtData.Rows(0), clsRalbetoDrPhotos)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & exError.Message, exError)

    End Try

    Return drPhotos
  End Function

  ' Get a single row based on the primary key
  ' NOTE: The connection is closed by these functions and must be re-opened before accessing any properties
  Friend Shared Function GetDataRow(ByVal intPhotoID As Integer) As clsRalbetoDrPhotos

    Dim drPhotos As clsRalbetoDrPhotos = Nothing

    Try
      Dim strSQLStatement As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                         "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                         "FROM [Photos] WHERE [PhotoID] = @PhotoID"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdSelect As New SqlCommand(strSQLStatement, scConnection)
          cmdSelect.CommandTimeout = 15     ' seconds
          ' AddWithValue takes the parameter type from the Integer argument, which maps to SQL
          ' int.
          cmdSelect.Parameters.AddWithValue("@PhotoID", intPhotoID)
          Using adData As New SqlDataAdapter(cmdSelect)
            Using dtData As New clsRalbetoDtPhotos
              adData.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                drPhotos = CType(dtData.Rows(0), clsRalbetoDrPhotos)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & exError.Message, exError)

    End Try

    Return drPhotos
  End Function
#End Region

#Region "GetDataTable Methods"
  ' NOTE: The connection is closed by these functions and must be re-opened before accessing any properties
  Friend Shared Function GetDataTable() As clsRalbetoDtPhotos

    Dim dtPhotos As clsRalbetoDtPhotos

    Try
      Dim strSQLStatement As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                         "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                         "FROM [Photos]"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdSelect As New SqlCommand(strSQLStatement, scConnection)
          cmdSelect.CommandTimeout = 15      ' seconds
          Using adData As New SqlDataAdapter(cmdSelect)
            ' The table is created inside the Try. Any failure leaves by the Catch clauses, so the
            ' Return below only runs once dtPhotos has been assigned.
            dtPhotos = New clsRalbetoDtPhotos
            adData.Fill(dtPhotos)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & exError.Message, exError)

    End Try

    Return dtPhotos
  End Function

  ''' <summary>
  ''' Returns every row in the order given by OrderByTerm(strOrderBy). Because Visual Basic prefers
  ''' an overload that needs no ParamArray expansion, a call with only a string comes here rather
  ''' than to the filtered GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtPhotos

    Dim dtPhotos As clsRalbetoDtPhotos

    Try
      ' strOrderBy is placed into the statement verbatim, so it must be a valid ORDER BY list such
      ' as "[TimeStamp] DESC".
      Dim strSQLStatement As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                         "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                         "FROM [Photos] ORDER BY " & OrderByTerm(strOrderBy)
      ' The connection is opened and closed inside this call, so the returned table is filled and
      ' not tied to any open connection.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdSelect As New SqlCommand(strSQLStatement, scConnection)
          cmdSelect.CommandTimeout = 15      ' seconds
          Using adData As New SqlDataAdapter(cmdSelect)
            dtPhotos = New clsRalbetoDtPhotos
            adData.Fill(dtPhotos)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & exError.Message, exError)

    End Try

    Return dtPhotos
  End Function

  ' Get a table of rows based on field/value pairs passed as parameters to the function
  ' NOTE: The connection is closed by these functions and must be re-opened before accessing any properties
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPhotos

    Dim dtPhotos As clsRalbetoDtPhotos

    Try
      ' First, validate parameters are in proper format
      Dim strWhereClause As New List(Of String)
      Dim strSQLStatement As String
      strSQLStatement = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                         "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                         "FROM [Photos]"
      ' Validation happens while the WHERE list is built, so a bad name throws before any
      ' connection is opened.
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' For example, @Source = 1 gives "[Source] = @Source".
        strWhereClause.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
      Next SpParameter
      If strWhereClause.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
      End If
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdSelect As New SqlCommand(strSQLStatement, scConnection)
          cmdSelect.CommandTimeout = 15      ' seconds
          ' The same parameter objects that named the columns now supply their values, so each
          ' name in the SQL text has a matching bound value.
          cmdSelect.Parameters.AddRange(aspParams)
          Using adData As New SqlDataAdapter(cmdSelect)
            dtPhotos = New clsRalbetoDtPhotos
            adData.Fill(dtPhotos)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & exError.Message, exError)

    End Try

    Return dtPhotos
  End Function

  ' Get a table of rows based on field/value pairs passed as parameters to the function, sorted by a string
  ' NOTE: The connection is closed by these functions and must be re-opened before accessing any properties
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPhotos

    Dim dtPhotos As clsRalbetoDtPhotos

    Try
      ' First, validate parameters are in proper format
      Dim strWhereClause As New List(Of String)
      Dim strSQLStatement As String
      strSQLStatement = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                         "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                         "FROM [Photos]"
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        strWhereClause.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
      Next SpParameter
      If strWhereClause.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
      End If
      ' For example, strOrderBy "[TimeStamp]" with @VehicleID = 7 gives "... FROM [Photos] WHERE
      ' [VehicleID] = @VehicleID ORDER BY " followed by OrderByTerm("[TimeStamp]").
      strSQLStatement &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdSelect As New SqlCommand(strSQLStatement, scConnection)
          cmdSelect.CommandTimeout = 15      ' seconds
          cmdSelect.Parameters.AddRange(aspParams)
          Using adData As New SqlDataAdapter(cmdSelect)
            dtPhotos = New clsRalbetoDtPhotos
            adData.Fill(dtPhotos)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & exError.Message, exError)

    End Try

    Return dtPhotos
  End Function

  ' Get a table of rows with LIKE semantics for string fields, based on field/value pairs passed as parameters to the function
  ' NOTE: The connection is closed by these functions and must be re-opened before accessing any properties
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPhotos

    Dim dtPhotos As clsRalbetoDtPhotos

    Try
      ' First, validate parameters are in proper format
      Dim strWhereClause As New List(Of String)
      Dim strSQLStatement As String
      strSQLStatement = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                         "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                         "FROM [Photos]"
      ' The names are checked here just as in the other filtered methods, so an error is raised
      ' before the server is contacted.
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' NOTE: Unlike GetDataTable(), this function applies LIKE semantics ONLY TO STRING FIELDS.
        '       This is important, because mixing LIKE and equality semantics would cause mayhem for every other data type.
        If TypeOf (spParameter.Value) Is String Then
          strWhereClause.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          strWhereClause.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next SpParameter
      If strWhereClause.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
      End If
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdSelect As New SqlCommand(strSQLStatement, scConnection)
          cmdSelect.CommandTimeout = 15      ' seconds
          ' The LIKE patterns are sent as parameter values, so wildcard characters in them act as
          ' patterns and are not parsed as SQL text.
          cmdSelect.Parameters.AddRange(aspParams)
          Using adData As New SqlDataAdapter(cmdSelect)
            dtPhotos = New clsRalbetoDtPhotos
            adData.Fill(dtPhotos)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & exError.Message, exError)

    End Try

    Return dtPhotos
  End Function

  ' Get a table of rows with LIKE semantics for string fields, based on field/value pairs passed as parameters to the function, sorted by a string
  ' NOTE: The connection is closed by these functions and must be re-opened before accessing any properties
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPhotos

    Dim dtPhotos As clsRalbetoDtPhotos

    Try
      ' First, validate parameters are in proper format
      Dim strWhereClause As New List(Of String)
      Dim strSQLStatement As String
      strSQLStatement = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                         "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                         "FROM [Photos]"
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' NOTE: Unlike GetDataTable(), this function applies LIKE semantics ONLY TO STRING FIELDS.
        '       This is important, because mixing LIKE and equality semantics would cause mayhem for every other data type.
        If TypeOf (spParameter.Value) Is String Then
          ' For example, @CompanyName = "%Steel%" gives "[CompanyName] LIKE @CompanyName", so any
          ' company name containing Steel matches.
          strWhereClause.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          strWhereClause.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next SpParameter
      If strWhereClause.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
      End If
      ' The sort is added even when there are no filters, which gives "FROM [Photos] ORDER BY ..."
      ' over the whole table.
      strSQLStatement &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdSelect As New SqlCommand(strSQLStatement, scConnection)
          cmdSelect.CommandTimeout = 15      ' seconds
          cmdSelect.Parameters.AddRange(aspParams)
          Using adData As New SqlDataAdapter(cmdSelect)
            dtPhotos = New clsRalbetoDtPhotos
            adData.Fill(dtPhotos)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      ' As in the other methods, the original exception is kept as InnerException so the server's
      ' error details are not lost.
      Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & exError.Message, exError)

    End Try

    Return dtPhotos
  End Function
#End Region

End Class
