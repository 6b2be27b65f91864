Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSalesShiftPayments

#Region "'Get' Methods"

   ''' <summary>
   ''' Returns a strongly-typed DataTable containing a 'fuzzy' set of rows in the SalesShiftPayments table.
   ''' Columns are included only when the appropriate parameter is included. Use DBNull.Value to set a parameter
   ''' to NULL. Otherwise strings will match with LIKE and numeric columns will exact match.
   ''' </summary>
   ''' <param name="aspParams">Parameters to return records for.</param>
   ''' <returns>A strongly-typed data table containing matching rows.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesShiftPayments
      Dim dt As clsDtSalesShiftPayments
      Try
         Dim aspFilters As New List(Of String)
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments]"
         For Each sp As SqlParameter In aspParams
            ' The parameter name does double duty. With the "@" trimmed it becomes the bracketed
            ' column name, and as written it is the placeholder. A parameter must therefore be
            ' named "@" plus an exact column name, so "@fldPaymentID" filters [fldPaymentID]. Any
            ' other name fails when the query runs.
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException(
                  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' Only a String value switches to LIKE, so % and _ inside the value act as wildcards;
            ' "12%" matches any value starting with 12. DBNull.Value gives IS NULL. Nothing and
            ' numeric values are not String and take the "=" branch.
            If TypeOf sp.Value Is DBNull Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] IS NULL")
            ElseIf TypeOf sp.Value Is String Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
            Else
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            End If
         Next
         ' Filters are joined with AND, so a row must satisfy all of them. Parameters
         ' @fldSalesShiftID and @fldPaymentID give " WHERE [fldSalesShiftID] = @fldSalesShiftID
         ' AND [fldPaymentID] = @fldPaymentID". With no parameters the WHERE clause is left out
         ' and every row in the table is returned.
         If aspFilters.Count > 0 Then strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               ' Thirty seconds bounds query execution only; how long Open may wait is set by the
               ' connection string. A timeout is raised as SqlException and wrapped by the handler
               ' below.
               oscmd.CommandTimeout = 30
               ' The same SqlParameter objects that named the placeholders are attached here, so
               ' the names in the SQL text and in the collection always agree. An SqlParameter can
               ' belong to only one parameter collection at a time, so objects already added to
               ' another command cannot be passed in.
               oscmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  dt = New clsDtSalesShiftPayments
                  ' Fill finds the connection already open and leaves it open. The enclosing Using
                  ' closes it even if Fill throws.
                  da.Fill(dt)
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         ' Every other failure surfaces as ApplicationException, including connection, timeout,
         ' SQL and parameter-name errors. The original exception is kept as InnerException for its
         ' details.
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      ' dt is only assigned inside the Try, but every failure path throws, so the method never
      ' returns Nothing. When no row matches, the table is empty.
      Return dt
   End Function

   ''' <summary>
   ''' Returns a strongly-typed DataTable containing a 'fuzzy' set of rows in the SalesShiftPayments table.
   ''' Columns are included only when the appropriate parameter is included. Use DBNull.Value to set a parameter
   ''' to NULL. Otherwise strings will match with LIKE and numeric columns will exact match.
   ''' </summary>
   ''' <param name="aspParams">Parameters to return records for.</param>
   ''' <returns>A strongly-typed data table containing matching rows.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesShiftPayments
      Dim dt As clsDtSalesShiftPayments
      Try
         Dim aspFilters As New List(Of String)
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments]"
         For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException(
                  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            If TypeOf sp.Value Is DBNull Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] IS NULL")
            ElseIf TypeOf sp.Value Is String Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
            Else
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            End If
         Next
         If aspFilters.Count > 0 Then strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
         ' The sort text is checked inside the Try before any connection is opened. A rejected
         ' value therefore reaches the caller as an ApplicationException wrapping the "Invalid
         ' sort order" ApplicationException.
         strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               oscmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  dt = New clsDtSalesShiftPayments
                  da.Fill(dt)
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return dt
   End Function

   ''' <summary>
   ''' Returns a strongly-typed DataTable containing rows in the SalesShiftPayments table.
   ''' </summary>
   ''' <returns>A strongly-typed data table containing matching rows.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataTable(ByVal lngfldSalesShiftID As Long, _
                                       ByVal lngfldPaymentID As Long) As clsDtSalesShiftPayments

      Dim dt As clsDtSalesShiftPayments
      Try
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments] " & _
                                "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               ' A Long argument makes AddWithValue send the value as bigint.
               oscmd.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
               oscmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  dt = New clsDtSalesShiftPayments
                  da.Fill(dt)
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return dt
   End Function


   ''' <summary>
   ''' Returns a strongly-typed DataTable containing rows in the SalesShiftPayments table.
   ''' </summary>
   ''' <returns>A strongly-typed data table containing matching rows.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldSalesShiftID As Long, _
                                       ByVal lngfldPaymentID As Long) As clsDtSalesShiftPayments

      Dim dt As clsDtSalesShiftPayments
      Try
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments] " & _
                                "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID ORDER BY " & ValidatedOrderBy(strOrderBy)
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               oscmd.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
               oscmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  dt = New clsDtSalesShiftPayments
                  da.Fill(dt)
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return dt
   End Function

   ''' <summary>
   ''' Returns a strongly-typed DataSet containing rows in the SalesShiftPayments table.
   ''' </summary>
   ''' <returns>A strongly-typed data set containing matching rows.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataSet() As clsDsSalesShiftPayments
      Dim ds As clsDsSalesShiftPayments
      Try
         ' There is no WHERE clause, so every row in the table is loaded and the result grows with
         ' the table.
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments]"
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  ds = New clsDsSalesShiftPayments
                  ' The table name makes Fill load rows into the data set's SalesShiftPayments
                  ' table. Without it, Fill would use a table named "Table".
                  da.Fill(ds, "SalesShiftPayments")
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return ds
   End Function


   ''' <summary>
   ''' Returns a strongly-typed DataSet containing rows in the SalesShiftPayments table.
   ''' </summary>
   ''' <returns>A strongly-typed data set containing matching rows.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSalesShiftPayments
      Dim ds As clsDsSalesShiftPayments
      Try
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments] ORDER BY " & ValidatedOrderBy(strOrderBy)
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  ds = New clsDsSalesShiftPayments
                  da.Fill(ds, "SalesShiftPayments")
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return ds
   End Function

   ''' <summary>
   ''' Returns a strongly-typed DataSet containing a 'fuzzy' set of rows in the SalesShiftPayments table.
   ''' Columns are included only when the appropriate parameter is included. Use DBNull.Value to set a parameter
   ''' to NULL. Otherwise columns will exact match.
   ''' </summary>
   ''' <param name="aspParams">Parameters to return records for.</param>
   ''' <returns>A strongly-typed data set containing matching rows.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments
      Dim ds As clsDsSalesShiftPayments
      Try
         Dim aspFilters As New List(Of String)
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments]"
         For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException(
                  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' Unlike the Like methods, every parameter other than DBNull.Value (IS NULL) is compared
            ' with "=". A String value is matched exactly, and % or _ in it are compared as literal
            ' characters.
            If TypeOf sp.Value Is DBNull Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] IS NULL")
            Else
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            End If
         Next
         If aspFilters.Count > 0 Then strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               oscmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  ds = New clsDsSalesShiftPayments
                  da.Fill(ds, "SalesShiftPayments")
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return ds
   End Function

   ''' <summary>
   ''' Returns a strongly-typed DataSet containing a 'fuzzy' set of rows in the SalesShiftPayments table.
   ''' Columns are included only when the appropriate parameter is included. Use DBNull.Value to set a parameter
   ''' to NULL. Otherwise columns will exact match.
   ''' </summary>
   ''' <param name="aspParams">Parameters to return records for.</param>
   ''' <returns>A strongly-typed data set containing matching rows.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments
      Dim ds As clsDsSalesShiftPayments
      Try
         Dim aspFilters As New List(Of String)
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments]"
         For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException(
                  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' As in GetDataSet with parameters, DBNull.Value gives IS NULL and all other values
            ' compare with "=". The sort text is checked only after the filters are built, so a bad
            ' parameter name is reported first.
            If TypeOf sp.Value Is DBNull Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] IS NULL")
            Else
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            End If
         Next
         If aspFilters.Count > 0 Then strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
         strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               oscmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  ds = New clsDsSalesShiftPayments
                  da.Fill(ds, "SalesShiftPayments")
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return ds
   End Function

   ''' <summary>
   ''' Returns a strongly-typed DataSet containing a 'fuzzy' set of rows in the SalesShiftPayments table.
   ''' Columns are included only when the appropriate parameter is included. Use DBNull.Value to set a parameter
   ''' to NULL. Otherwise strings will match with LIKE and numeric columns will exact match.
   ''' </summary>
   ''' <param name="aspParams">Parameters to return records for.</param>
   ''' <returns>A strongly-typed data set containing matching rows.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments
      Dim ds As clsDsSalesShiftPayments
      Try
         Dim aspFilters As New List(Of String)
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments]"
         For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException(
                  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' Same rule as GetDataTableLike: DBNull.Value gives IS NULL, String values use LIKE with
            ' wildcards, and all others use "=".
            If TypeOf sp.Value Is DBNull Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] IS NULL")
            ElseIf TypeOf sp.Value Is String Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
            Else
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            End If
         Next
         If aspFilters.Count > 0 Then strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               oscmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  ds = New clsDsSalesShiftPayments
                  da.Fill(ds, "SalesShiftPayments")
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return ds
   End Function

   ''' <summary>
   ''' Returns a strongly-typed DataSet containing a 'fuzzy' set of rows in the SalesShiftPayments table.
   ''' Columns are included only when the appropriate parameter is included. Use DBNull.Value to set a parameter
   ''' to NULL. Otherwise strings will match with LIKE and numeric columns will exact match.
   ''' </summary>
   ''' <param name="aspParams">Parameters to return records for.</param>
   ''' <returns>A strongly-typed data set containing matching rows.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments
      Dim ds As clsDsSalesShiftPayments
      Try
         Dim aspFilters As New List(Of String)
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments]"
         For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException(
                  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            If TypeOf sp.Value Is DBNull Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] IS NULL")
            ElseIf TypeOf sp.Value Is String Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
            Else
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            End If
         Next
         If aspFilters.Count > 0 Then strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
         strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               oscmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  ds = New clsDsSalesShiftPayments
                  da.Fill(ds, "SalesShiftPayments")
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return ds
   End Function

   ''' <summary>
   ''' Returns a strongly-typed DataSet containing one row in the SalesShiftPayments table.
   ''' </summary>
   ''' <returns>A strongly-typed data set containing a row with matching primary keys.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataSet(ByVal lngfldSalesShiftID As Long, _
                                     ByVal lngfldPaymentID As Long) As clsDsSalesShiftPayments

      Dim ds As clsDsSalesShiftPayments
      Try
         ' Both columns must match. An empty SalesShiftPayments table in the returned data set
         ' means no row has this pair.
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments] " & _
                                "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               oscmd.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
               oscmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  ds = New clsDsSalesShiftPayments
                  da.Fill(ds, "SalesShiftPayments")
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return ds
   End Function
   ''' <summary>
   ''' Returns a strongly-typed DataSet containing one row in the SalesShiftPayments table.
   ''' </summary>
   ''' <returns>A strongly-typed data set containing a row with matching primary keys.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldSalesShiftID As Long, _
                                     ByVal lngfldPaymentID As Long) As clsDsSalesShiftPayments

      Dim ds As clsDsSalesShiftPayments
      Try
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments] " & _
                                "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID ORDER BY " & ValidatedOrderBy(strOrderBy)
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               oscmd.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
               oscmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  ds = New clsDsSalesShiftPayments
                  da.Fill(ds, "SalesShiftPayments")
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return ds
   End Function
   ''' <summary>
   ''' Returns a strongly-typed DataSet containing one row in the SalesShiftPayments table.
   ''' </summary>
   ''' <returns>A strongly-typed data set containing a row with matching primary keys.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetRecord(ByVal lngfldSalesShiftID As Long, _
                                    ByVal lngfldPaymentID As Long) As clsDsSalesShiftPayments

      Dim ds As clsDsSalesShiftPayments
      Try
         ' This runs the same query as GetDataSet with the two key values. The data set table is
         ' empty when no row matches.
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments] " & _
                                "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               oscmd.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
               oscmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  ds = New clsDsSalesShiftPayments
                  da.Fill(ds, "SalesShiftPayments")
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetRecord: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return ds
   End Function
   ''' <summary>
   ''' Returns a strongly-typed DataSet containing the matching rows in the SalesShiftPayments table.
   ''' Columns are included only when the appropriate parameter is included. Use DBNull.Value to set a parameter
   ''' to NULL.
   ''' </summary>
   ''' <param name="aspParams">Parameters to return a record for.</param>
   ''' <returns>A strongly-typed data set containing matching records.</returns>
   ''' <remarks>Throws ApplicationException on unexpected database access errors.</remarks>
   Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments
      Dim ds As clsDsSalesShiftPayments
      Try
         Dim aspFilters As New List(Of String)
         Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                                "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                                "FROM [SalesShiftPayments]"
         For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException(
                  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' Every value other than DBNull.Value (IS NULL) is compared with "=" and all matching
            ' rows are returned, so a filter on one column can yield many rows. No parameters
            ' returns the whole table.
            If TypeOf sp.Value Is DBNull Then
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] IS NULL")
            Else
               aspFilters.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            End If
         Next
         If aspFilters.Count > 0 Then strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
         Using oscn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            oscn.Open()
            Using oscmd As New SqlClient.SqlCommand(strSQL, oscn)
               oscmd.CommandTimeout = 30
               oscmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(oscmd)
                  ds = New clsDsSalesShiftPayments
                  da.Fill(ds, "SalesShiftPayments")
               End Using
            End Using
            oscn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException(
            "clsDbSalesShiftPayments.GetRecord: Error retrieving data from table ""SalesShiftPayments"": " & _
            ex.Message, ex)
      End Try
      Return ds
   End Function

#End Region

   ''' <summary>
   ''' Accepts only a list of column names, each optionally followed by ASC or DESC.
   ''' </summary>
   Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String
      ' Each sort item is a name of word characters, optionally in brackets and optionally dotted,
      ' then optional whitespace and ASC or DESC. Items are separated by commas. For example
      ' "fldSalesShiftID DESC, [fldPaymentID]" passes. An empty string fails because at least one
      ' name is required. Text with a semicolon, quote, parenthesis or comment marker fails
      ' because those characters are outside the pattern.
      Const strColumn As String = "\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?"
      ' Nothing is rejected before the regex runs, since Regex.IsMatch throws
      ' ArgumentNullException on a null input. IgnoreCase also lets "asc" and "Desc" through. The
      ' pattern does not check that a name is a real column, so an unknown name passes here and
      ' fails only when SQL Server runs the query.
      If strOrderBy Is Nothing OrElse _
         Not Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase) Then
         Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      ' The input is returned unchanged, whitespace included, and is spliced into the SQL text
      ' because ORDER BY columns cannot be sent as command parameters. The regex above is the only
      ' check on that text.
      Return strOrderBy
   End Function

End Class
