Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecialsProducts

#Region " Data Functions "

#Region " GetDataTable[Sort] "

    ''' <summary>
    ''' Builds a query from any mix of parameters and a checked sort list and returns a data table.
    ''' String parameters are matched with LIKE and others with =.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams As SqlParameter()) _
      As clsRalbetoDtSpecialsProducts
        ' Returns a data table filled with data matching the parameters.
        Try
            Dim strSQL As String
            Dim SQLParameter As SqlParameter
            Dim alstrAndList As New List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' Add each parameter to the SQL command's WHERE clause,
            ' and to the collection of parameters.
            For Each SQLParameter In aspParams
                ' The column name is taken from the parameter name by trimming "@" from both ends.
                ' Each name must therefore be "@" followed by an existing column, e.g.
                ' "@ProductID" yields "[ProductID] = @ProductID".
                If Not SQLParameter.ParameterName.StartsWith("@") Then
                    ' This is raised inside the Try, so the caller receives it wrapped by the
                    ' catch below, with this text after "Error retrieving data".
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SQLParameter.ParameterName)
                End If
                If TypeOf SQLParameter.Value Is String Then
                    ' String values become LIKE tests, so the caller puts any % or _ wildcards
                    ' into the value itself. A string with neither behaves as an exact match.
                    ' Every other value type is compared with =.
                    alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & SQLParameter.ParameterName)
                Else
                    alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & SQLParameter.ParameterName)
                End If
            Next
            If alstrAndList.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter. With no
                ' parameters there is no WHERE clause and the whole table is returned. E.g.
                ' SpecialID 3 and ProductID 7 give "WHERE [SpecialID] = @SpecialID AND [ProductID]
                ' = @ProductID".
                strSQL &= " WHERE " & Join(alstrAndList.ToArray(), " AND ")
            End If

            ' CheckOrderBy throws on anything but a column list, and that exception is wrapped by
            ' the catch below like a database error.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                ' A query running longer than 15 seconds fails with a timeout, which the catch
                ' below reports as a retrieval error.
                cmdTemp.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command. A SqlParameter
                ' can belong to only one parameter collection at a time, so pass new parameter
                ' objects on each call instead of reusing them.
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data table.
                    GetDataTableLikeSort = New clsRalbetoDtSpecialsProducts
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open.
                    daTemp.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not reported as a data error; the
            ' runtime would raise it again after the wrapping catch anyway.
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
       ByVal intSpecialID As Integer, _
       ByVal intProductID As Integer) _
       As clsRalbetoDtSpecialsProducts
        ' Get a data table with a WHERE clause based on the primary key fields.
        Try
            Dim strSQL As String

            ' Both SpecialID and ProductID are needed to pick a row. Each is sent as an Int
            ' parameter, so no text from the caller reaches the SQL.
            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]" & _
             " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddWithValue("@SpecialID", intSpecialID)
                cmdTemp.Parameters.AddWithValue("@ProductID", intProductID)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data table.
                    GetDataTable = New clsRalbetoDtSpecialsProducts
                    daTemp.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection, _
       ByVal intSpecialID As Integer, _
       ByVal intProductID As Integer) _
       As clsRalbetoDtSpecialsProducts
        ' Get a data table with a WHERE clause based on the primary key fields.
        Try
            Dim strSQL As String

            ' The sort list is appended to the key lookup and must pass the same CheckOrderBy
            ' rules.
            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]" & _
             " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddWithValue("@SpecialID", intSpecialID)
                cmdTemp.Parameters.AddWithValue("@ProductID", intProductID)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data table.
                    GetDataTableSort = New clsRalbetoDtSpecialsProducts
                    daTemp.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " GetDataSet[Sort] "

    ''' <summary>
    ''' Returns every row of the table with no filter and no guaranteed order.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) _
      As clsRalbetoDsSpecialsProducts
        ' Returns a data set filled with the DBTable table data.
        Try
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetDataSet = New clsRalbetoDsSpecialsProducts
                    ' Rows go into the data set's table named "SpecialsProducts"; Fill adds a
                    ' table with that name if the data set has none.
                    daTemp.Fill(GetDataSet, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row, sorted by a list that CheckOrderBy accepts.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection) _
     As clsRalbetoDsSpecialsProducts
        ' Returns a data set filled with the DBTable table data.
        Try
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]" & _
             " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetDataSetSort = New clsRalbetoDsSpecialsProducts
                    daTemp.Fill(GetDataSetSort, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows matching all parameters, each compared with =.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams As SqlParameter()) _
      As clsRalbetoDsSpecialsProducts
        ' Returns a data set filled with data matching the parameters.
        Try
            Dim strSQL As String
            Dim SQLParameter As SqlParameter
            Dim alstrAndList As New List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' Add each parameter to the SQL command's WHERE clause,
            ' and to the collection of parameters.
            For Each SQLParameter In aspParams
                If Not SQLParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SQLParameter.ParameterName)
                End If
                ' Unlike the Like variants, strings are compared with =, so % and _ in a value are
                ' matched as plain characters.
                alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & SQLParameter.ParameterName)
            Next
            If alstrAndList.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrAndList.ToArray(), " AND ")
            End If

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetDataSet = New clsRalbetoDsSpecialsProducts
                    daTemp.Fill(GetDataSet, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams As SqlParameter()) _
      As clsRalbetoDsSpecialsProducts
        ' Returns a data set filled with data matching the parameters.
        Try
            Dim strSQL As String
            Dim SQLParameter As SqlParameter
            Dim alstrAndList As New List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' Add each parameter to the SQL command's WHERE clause,
            ' and to the collection of parameters.
            For Each SQLParameter In aspParams
                If Not SQLParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SQLParameter.ParameterName)
                End If
                alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & SQLParameter.ParameterName)
            Next
            If alstrAndList.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrAndList.ToArray(), " AND ")
            End If

            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetDataSetSort = New clsRalbetoDsSpecialsProducts
                    daTemp.Fill(GetDataSetSort, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters like GetDataSet with parameters, except that string values are matched with LIKE.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams As SqlParameter()) _
      As clsRalbetoDsSpecialsProducts
        ' Returns a data set filled with data matching the parameters.
        Try
            Dim strSQL As String
            Dim SQLParameter As SqlParameter
            Dim alstrAndList As New List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' Add each parameter to the SQL command's WHERE clause,
            ' and to the collection of parameters.
            For Each SQLParameter In aspParams
                If Not SQLParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SQLParameter.ParameterName)
                End If
                If TypeOf SQLParameter.Value Is String Then
                    alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & SQLParameter.ParameterName)
                Else
                    alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & SQLParameter.ParameterName)
                End If
            Next
            If alstrAndList.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrAndList.ToArray(), " AND ")
            End If

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetDataSetLike = New clsRalbetoDsSpecialsProducts
                    daTemp.Fill(GetDataSetLike, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filtering as GetDataSetLike, followed by a checked sort list.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams As SqlParameter()) _
      As clsRalbetoDsSpecialsProducts
        ' Returns a data set filled with data matching the parameters.
        Try
            Dim strSQL As String
            Dim SQLParameter As SqlParameter
            Dim alstrAndList As New List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' Add each parameter to the SQL command's WHERE clause,
            ' and to the collection of parameters.
            For Each SQLParameter In aspParams
                If Not SQLParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SQLParameter.ParameterName)
                End If
                If TypeOf SQLParameter.Value Is String Then
                    alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & SQLParameter.ParameterName)
                Else
                    alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & SQLParameter.ParameterName)
                End If
            Next
            If alstrAndList.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrAndList.ToArray(), " AND ")
            End If

            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetDataSetLikeSort = New clsRalbetoDsSpecialsProducts
                    daTemp.Fill(GetDataSetLikeSort, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
       ByVal intSpecialID As Integer, _
       ByVal intProductID As Integer) _
       As clsRalbetoDsSpecialsProducts
        ' Get a data set with a WHERE clause based on the primary key fields.
        Try
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]" & _
             " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddWithValue("@SpecialID", intSpecialID)
                cmdTemp.Parameters.AddWithValue("@ProductID", intProductID)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetDataSet = New clsRalbetoDsSpecialsProducts
                    daTemp.Fill(GetDataSet, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection, _
       ByVal intSpecialID As Integer, _
       ByVal intProductID As Integer) _
       As clsRalbetoDsSpecialsProducts
        ' Get a data set with a WHERE clause based on the primary key fields.
        Try
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]" & _
             " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddWithValue("@SpecialID", intSpecialID)
                cmdTemp.Parameters.AddWithValue("@ProductID", intProductID)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetDataSetSort = New clsRalbetoDsSpecialsProducts
                    daTemp.Fill(GetDataSetSort, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " GetRecord "

    ''' <summary>
    ''' Returns a data set holding the row for the given SpecialID and ProductID, with no rows when
    ''' none match.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
       ByVal intSpecialID As Integer, _
       ByVal intProductID As Integer) _
       As clsRalbetoDsSpecialsProducts
        ' Get a data set with a WHERE clause based on the primary key fields.
        Try
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]" & _
             " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddWithValue("@SpecialID", intSpecialID)
                cmdTemp.Parameters.AddWithValue("@ProductID", intProductID)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetRecord = New clsRalbetoDsSpecialsProducts
                    daTemp.Fill(GetRecord, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetRecord: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' All conditions use =, and every matching row is returned, not just one.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams As SqlParameter()) _
       As clsRalbetoDsSpecialsProducts
        ' Returns a data set filled with data matching the parameters.
        Try
            Dim strSQL As String
            Dim SQLParameter As SqlParameter
            Dim alstrAndList As New List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' Add each parameter to the SQL command's WHERE clause,
            ' and to the collection of parameters.
            For Each SQLParameter In aspParams
                If Not SQLParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SQLParameter.ParameterName)
                End If
                alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & SQLParameter.ParameterName)
            Next
            If alstrAndList.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrAndList.ToArray(), " AND ")
            End If

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetRecord = New clsRalbetoDsSpecialsProducts
                    daTemp.Fill(GetRecord, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetRecord: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' String parameters use LIKE here, so several rows may be returned.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams As SqlParameter()) _
       As clsRalbetoDsSpecialsProducts
        ' Returns a data set filled with data matching the parameters.
        Try
            Dim strSQL As String
            Dim SQLParameter As SqlParameter
            Dim alstrAndList As New List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' Add each parameter to the SQL command's WHERE clause,
            ' and to the collection of parameters.
            For Each SQLParameter In aspParams
                If Not SQLParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SQLParameter.ParameterName)
                End If
                If TypeOf SQLParameter.Value Is String Then
                    alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & SQLParameter.ParameterName)
                Else
                    alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & SQLParameter.ParameterName)
                End If
            Next
            If alstrAndList.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrAndList.ToArray(), " AND ")
            End If

            Using cmdTemp As New SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    ' Create and fill a data set.
                    GetRecordLike = New clsRalbetoDsSpecialsProducts
                    daTemp.Fill(GetRecordLike, "SpecialsProducts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetRecord: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

#Region " DataRow Functions "

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) _
      As clsRalbetoDrSpecialsProducts
        'Get specific data row.
        GetDataRow = Nothing
        Try
            Dim strSQL As String

            ' There is no WHERE or ORDER BY, so every row is read and which one comes first is up
            ' to the server.
            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' SqlCommand refuses to run on a connection with a pending local transaction unless it
            ' is given that transaction. Pass that transaction here, or Nothing when none is open.
            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    Using dtTemp As New clsRalbetoDtSpecialsProducts
                        daTemp.Fill(dtTemp)

                        ' With no rows the result stays Nothing, as set above, so callers must
                        ' check for it.
                        If dtTemp.Rows.Count > 0 Then
                            ' The cast relies on the typed table creating its rows as
                            ' clsRalbetoDrSpecialsProducts.
                            GetDataRow = CType(dtTemp.Rows(0), clsRalbetoDrSpecialsProducts)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataRow: Error retrieving data from table ""SpecialsProducts"": " & _
                ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first row matching all parameters with =, read inside the given transaction, or
    ''' Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, _
       ByVal ParamArray aspParams As SqlParameter()) _
       As clsRalbetoDrSpecialsProducts
        'Get specific data row, using a variable number of parameters.
        GetDataRow = Nothing
        Try
            Dim strSQL As String
            Dim SQLParameter As SqlParameter
            Dim alstrAndList As New List(Of String)

            strSQL = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' Add each parameter to the SQL command's WHERE clause,
            ' and to the collection of parameters.
            For Each SQLParameter In aspParams
                If Not SQLParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SQLParameter.ParameterName)
                End If
                ' Only = tests are built here, even for strings, so % and _ in a value are matched
                ' as plain characters.
                alstrAndList.Add("[" & SQLParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & SQLParameter.ParameterName)
            Next

            If alstrAndList.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrAndList.ToArray(), " AND ")
            End If

            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdTemp)
                    Using dtTemp As New clsRalbetoDtSpecialsProducts
                        daTemp.Fill(dtTemp)

                        ' Only the first matching row is returned. No ORDER BY is applied, so
                        ' which row that is when several match is not fixed.
                        If dtTemp.Rows.Count > 0 Then
                            GetDataRow = CType(dtTemp.Rows(0), clsRalbetoDrSpecialsProducts)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Trap exceptions here in order to add more information
            ' to the friendly message that will be reported.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataRow: Error retrieving data from table ""SpecialsProducts"": " & _
                ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Checks a sort list before it is pasted into the ORDER BY clause. That text cannot be sent as
    ''' a SQL parameter, so this pattern is the only limit on what the caller's string adds to the
    ''' query. Each item must be one of the three column names, with or without brackets, optionally
    ''' followed by ASC or DESC, in any letter case. Items are separated by commas. For example,
    ''' "ProductID DESC, [SpecialPrice]" passes and is returned unchanged, while "SpecialID; DELETE"
    ''' or a lone "," throws.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Only accept a list of the table's columns, each optionally followed by ASC or DESC.
        Dim strColumn As String = "\s*\[?(SpecialID|ProductID|SpecialPrice)\]?(\s+(ASC|DESC))?\s*"
        ' A Nothing sort list is rejected here rather than passed to Regex.IsMatch, which throws
        ' ArgumentNullException for it. An empty or all-blank string also fails, because the
        ' pattern needs at least one column name. A column added to the table must also be added
        ' to the pattern before it can be sorted on.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strColumn & "(," & strColumn & ")*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

#End Region

End Class
