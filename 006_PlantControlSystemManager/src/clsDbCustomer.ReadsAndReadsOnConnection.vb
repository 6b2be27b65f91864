' Reads rows of the Customer table into typed ADO.NET containers, always selecting the same
' sixteen columns, and returns them in one of three shapes: a dataset filled over a connection it
' opens itself, a single row, or a whole typed table filled over a connection the caller passes
' in. Filtered overloads turn each SqlParameter's name into a column test, joining the tests with
' AND. The Like variants use LIKE for string values. The Sort variants check the sort text against
' a pattern before appending it after ORDER BY. Every method lets ThreadAbortException pass
' through unchanged and wraps any other failure in an ApplicationException that has a
' "clsDbCustomer." prefix and keeps the original as its inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbCustomer

#Region "RETRIEVE METHODS"
   ''' <summary>
   ''' Fetches customers by ID into a new clsDsCustomer, opening and closing its own connection from
   ''' Connection.PcsConnectionString, so callers need no connection of their own.
   ''' </summary>
   Friend Shared Function GetRecord(ByVal lngfldCustomerID As Long) As clsDsCustomer
      Dim dsCustomer As clsDsCustomer

      Try
         Const strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]" _
         & " WHERE [fldCustomerID] = @fldCustomerID"
         ' The Using block disposes the connection even when Open or Fill throws, so the explicit
         ' Close further down runs only on the success path.
         Using dbConn As New SqlConnection(Connection.PcsConnectionString)
            dbConn.Open()

            ' Retrieve records from database
            Using dbCmd As New SqlCommand(strSQL, dbConn)
               dbCmd.CommandTimeout = 30
               ' AddWithValue infers the SQL type from the Long argument (bigint), so the ID is
               ' sent as a typed value and is never spliced into the SQL text.
               dbCmd.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
               Using dbDA As New SqlDataAdapter(dbCmd)
                  dsCustomer = New clsDsCustomer
                  ' Results go into the dataset's table named "Customer"; when no row matches, the
                  ' dataset still comes back with that table empty rather than as Nothing.
                  dbDA.Fill(dsCustomer, "Customer")
               End Using
            End Using

            dbConn.Close()
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         ' Rethrown as is so a thread abort is not disguised as a data error by the wrapping
         ' below.
         Throw
      Catch ex As Exception
         ' The caller sees one exception type whose message starts with the method prefix and ends
         ' with the original message, for example "clsDbCustomer.GetRecord: Error retrieving data
         ' from table "Customer": Timeout expired", with the original kept as InnerException.
         Throw New ApplicationException("clsDbCustomer.GetRecord: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return dsCustomer
   End Function

   ''' <summary>
   ''' Builds an equality filter from any number of parameters and fills a new clsDsCustomer over
   ''' its own connection; each parameter's name, minus the '@', must be a Customer column.
   ''' </summary>
   Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsCustomer
      Dim dsCustomer As clsDsCustomer

      Try
         Dim astrWHERE As New List(Of String)

         Dim strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]"
         ' Each parameter becomes one clause, so passing @fldCustomerCode and @fldCustomerActive
         ' produces "WHERE [fldCustomerCode] = @fldCustomerCode AND [fldCustomerActive] =
         ' @fldCustomerActive".
         For Each spParam As SqlParameter In aspParams
            ' This check runs inside the Try, so its exception reaches the caller wrapped, e.g.
            ' "clsDbCustomer.GetRecord: Error retrieving data from table "Customer": Parameter
            ' name missing leading '@'. Parameter: fldCustomerCode".
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. " _
               & "Parameter: " & spParam.ParameterName)
            End If
            ' Trim removes every '@' from both ends of the name, so "@fldCustomerName" yields the
            ' column "[fldCustomerName]"; a name that is not a column makes the server reject the
            ' query, and that error is wrapped below.
            astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
            & "= " & spParam.ParameterName)
         Next
         ' An empty parameter list adds no WHERE clause, so the call returns every customer.
         If astrWHERE.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWHERE.ToArray(), " AND ")
         End If

         Using dbConn As New SqlConnection(Connection.PcsConnectionString)
            dbConn.Open()

            ' Retrieve records from database
            Using dbCmd As New SqlCommand(strSQL, dbConn)
               dbCmd.CommandTimeout = 30
               ' The caller's own SqlParameter objects are attached to this command, supplying a
               ' value for every placeholder the loop above wrote.
               dbCmd.Parameters.AddRange(aspParams)
               Using dbDA As New SqlDataAdapter(dbCmd)
                  dsCustomer = New clsDsCustomer
                  dbDA.Fill(dsCustomer, "Customer")
               End Using
            End Using

            dbConn.Close()
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetRecord: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return dsCustomer
   End Function

   ''' <summary>
   ''' Works like the ParamArray GetRecord, except that string-valued parameters are matched with
   ''' LIKE, so callers can pass patterns such as "Smi%".
   ''' </summary>
   Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsCustomer
      Dim dsCustomer As clsDsCustomer

      Try
         Dim astrWHERE As New List(Of String)

         Dim strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]"
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. " _
               & "Parameter: " & spParam.ParameterName)
            End If
            ' The test looks at the runtime type of Value. A string such as "%Street%" gives
            ' "[fldCustomerAddress] LIKE @fldCustomerAddress", while a number, a Boolean, Nothing
            ' or DBNull falls to the "=" branch. No wildcards are added here, so a string without
            ' % or _ only matches values that LIKE treats as equal.
            If TypeOf (spParam.Value) Is String Then
               astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
               & "LIKE " & spParam.ParameterName)
            Else
               astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
               & "= " & spParam.ParameterName)
            End If
         Next
         If astrWHERE.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWHERE.ToArray(), " AND ")
         End If

         Using dbConn As New SqlConnection(Connection.PcsConnectionString)
            dbConn.Open()

            ' Retrieve records from database
            Using dbCmd As New SqlCommand(strSQL, dbConn)
               dbCmd.CommandTimeout = 30
               dbCmd.Parameters.AddRange(aspParams)
               Using dbDA As New SqlDataAdapter(dbCmd)
                  dsCustomer = New clsDsCustomer
                  dbDA.Fill(dsCustomer, "Customer")
               End Using
            End Using

            dbConn.Close()
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetRecord: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return dsCustomer
   End Function
#End Region

#Region "DATAROW METHODS"
   ''' <summary>
   ''' Returns the first row of the whole Customer table over the caller's connection, or Nothing
   ''' when the table is empty; because the query has no ORDER BY, which row comes first is up to
   ''' the server.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrCustomer
      Dim drCustomer As clsDrCustomer = Nothing

      Try
         Const strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]"
         ' Retrieve records from database
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            ' The connection is not opened or closed here; SqlDataAdapter.Fill opens a closed
            ' connection and closes it again afterwards, and leaves an already open one open, so
            ' either state works.
            dbCmd.CommandTimeout = 30
            Using dbDA As New SqlDataAdapter(dbCmd)
               Using dtCustomer As New clsDtCustomer
                  ' Fill loads every row the query returns into the table, even though only the
                  ' first one is kept.
                  dbDA.Fill(dtCustomer)
                  ' Checking the row count first means an empty result returns Nothing instead of
                  ' failing on Rows(0).
                  If dtCustomer.Rows.Count > 0 Then
                     ' The cast requires clsDtCustomer to create its rows as clsDrCustomer; any
                     ' further rows are discarded along with the table.
                     drCustomer = CType(dtCustomer.Rows(0), clsDrCustomer)
                  End If
               End Using
            End Using
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataRow: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return drCustomer
   End Function

   ''' <summary>
   ''' Equality-filtered version of GetDataRow over the caller's connection; it returns the first
   ''' matching row, or Nothing when none matches or when any parameter name is refused.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
   ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomer
      Dim drCustomer As clsDrCustomer = Nothing

      Try
         Dim astrWHERE As New List(Of String)

         Dim strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]"
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. " _
               & "Parameter: " & spParam.ParameterName)
            End If
            ' For example, a single @fldCustomerCode parameter gives "SELECT … FROM [Customer]
            ' WHERE [fldCustomerCode] = @fldCustomerCode".
            astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
            & "= " & spParam.ParameterName)
         Next
         If astrWHERE.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWHERE.ToArray(), " AND ")
         End If
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            dbCmd.CommandTimeout = 30
            ' Every placeholder written into the WHERE text comes from this same array, so each
            ' one gets its value here.
            dbCmd.Parameters.AddRange(aspParams)
            Using dbDA As New SqlDataAdapter(dbCmd)
               Using dtCustomer As New clsDtCustomer
                  dbDA.Fill(dtCustomer)
                  If dtCustomer.Rows.Count > 0 Then
                     drCustomer = CType(dtCustomer.Rows(0), clsDrCustomer)
                  End If
               End Using
            End Using
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataRow: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return drCustomer
   End Function

   ''' <summary>
   ''' Like GetDataRow with parameters, but string values are matched with LIKE, so the first row
   ''' matching a pattern such as "A%" is returned, or Nothing when no row matches.
   ''' </summary>
   Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection,
   ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomer
      Dim drCustomer As clsDrCustomer = Nothing

      Try
         Dim astrWHERE As New List(Of String)

         Dim strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]"
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. " _
               & "Parameter: " & spParam.ParameterName)
            End If
            ' Only values whose runtime type is String switch to LIKE; typed values such as a Long
            ' ID still use "=".
            If TypeOf (spParam.Value) Is String Then
               astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
               & "LIKE " & spParam.ParameterName)
            Else
               astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
               & "= " & spParam.ParameterName)
            End If
         Next
         If astrWHERE.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWHERE.ToArray(), " AND ")
         End If
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            dbCmd.CommandTimeout = 30
            dbCmd.Parameters.AddRange(aspParams)
            Using dbDA As New SqlDataAdapter(dbCmd)
               Using dtCustomer As New clsDtCustomer
                  dbDA.Fill(dtCustomer)
                  If dtCustomer.Rows.Count > 0 Then
                     drCustomer = CType(dtCustomer.Rows(0), clsDrCustomer)
                  End If
               End Using
            End Using
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataRow: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return drCustomer
   End Function

   ''' <summary>
   ''' Looks up one customer by ID over the caller's connection, returning the first row found or
   ''' Nothing when the ID does not exist.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldCustomerID As Long) As clsDrCustomer
      Dim drCustomer As clsDrCustomer = Nothing

      Try
         Const strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]" _
         & " WHERE [fldCustomerID] = @fldCustomerID"
         ' Retrieve records from database
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            dbCmd.CommandTimeout = 30
            ' The ID travels as a bigint parameter, as in the Long overload of GetRecord.
            dbCmd.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
            Using dbDA As New SqlDataAdapter(dbCmd)
               Using dtCustomer As New clsDtCustomer
                  dbDA.Fill(dtCustomer)
                  If dtCustomer.Rows.Count > 0 Then
                     drCustomer = CType(dtCustomer.Rows(0), clsDrCustomer)
                  End If
               End Using
            End Using
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataRow: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return drCustomer
   End Function
#End Region

#Region "DATATABLE METHODS"
   ''' <summary>
   ''' Loads the entire Customer table over the caller's connection into a new clsDtCustomer; an
   ''' empty table, not Nothing, comes back when there are no customers.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtCustomer
      Dim dtCustomer As clsDtCustomer
      Try
         Const strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]"
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            dbCmd.CommandTimeout = 30
            Using dbDA As New SqlDataAdapter(dbCmd)
               ' The table is created just before Fill inside the Try; if anything throws, the
               ' exception leaves the method, so an unassigned dtCustomer is never returned.
               dtCustomer = New clsDtCustomer
               dbDA.Fill(dtCustomer)
            End Using
         End Using
      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataTable: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return dtCustomer
   End Function

   ''' <summary>
   ''' Loads all customers sorted by strOrderBy. The sort text is taken first because the connection
   ''' follows it, and it is checked against the pattern before any SQL is built or sent.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtCustomer
      Dim dtCustomer As clsDtCustomer

      Try
         ' Each comma-separated item must be a column name, plain, dotted or in square brackets,
         ' followed at most by ASC or DESC. For example, "[fldCustomerName] DESC, fldCustomerCode"
         ' passes, while anything holding a quote, semicolon, parenthesis, minus sign or further
         ' words is refused.
         If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(?:(?:\w+|\[[\w\s]+\])(?:\.(?:\w+|\[[\w\s]+\]))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\w+|\[[\w\s]+\])(?:\.(?:\w+|\[[\w\s]+\]))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
            ' Thrown inside the Try, so it reaches the caller wrapped as
            ' "clsDbCustomer.GetDataTable: Error retrieving data from table "Customer": Invalid
            ' sort expression: …". A Nothing argument is tested as an empty string, and the empty
            ' string passes the pattern.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
         End If
         ' The checked sort text is passed through OrderByTerm, and that result, not strOrderBy
         ' itself, is what follows ORDER BY.
         Dim strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]" _
         & " ORDER BY " & OrderByTerm(strOrderBy)
         ' No parameters are attached because this query has no placeholders.
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            dbCmd.CommandTimeout = 30
            Using dbDA As New SqlDataAdapter(dbCmd)
               dtCustomer = New clsDtCustomer
               dbDA.Fill(dtCustomer)
            End Using
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataTable: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return dtCustomer
   End Function

   ''' <summary>
   ''' Equality-filtered table load over the caller's connection; with no parameters it returns the
   ''' whole table, and with no match it returns an empty table.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
   ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomer
      Dim dtCustomer As clsDtCustomer

      Try
         Dim astrWHERE As New List(Of String)

         Dim strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]"
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. " _
               & "Parameter: " & spParam.ParameterName)
            End If
            ' Same clause building as GetRecord: "@fldCustomerState" with value "VIC" gives
            ' "[fldCustomerState] = @fldCustomerState".
            astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
            & "= " & spParam.ParameterName)
         Next
         If astrWHERE.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWHERE.ToArray(), " AND ")
         End If
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            dbCmd.CommandTimeout = 30
            dbCmd.Parameters.AddRange(aspParams)
            Using dbDA As New SqlDataAdapter(dbCmd)
               dtCustomer = New clsDtCustomer
               dbDA.Fill(dtCustomer)
            End Using
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataTable: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return dtCustomer
   End Function

   ''' <summary>
   ''' Combines the equality filter with a checked sort. The ParamArray has to be the last
   ''' parameter, which is why the sort text and the connection come before it.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
   ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomer
      Dim dtCustomer As clsDtCustomer

      Try
         Dim astrWHERE As New List(Of String)

         Dim strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]"
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. " _
               & "Parameter: " & spParam.ParameterName)
            End If
            astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
            & "= " & spParam.ParameterName)
         Next
         If astrWHERE.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWHERE.ToArray(), " AND ")
         End If
         ' Checked after the WHERE text is built but before any database work, so a bad sort
         ' expression fails without a query being sent.
         If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(?:(?:\w+|\[[\w\s]+\])(?:\.(?:\w+|\[[\w\s]+\]))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\w+|\[[\w\s]+\])(?:\.(?:\w+|\[[\w\s]+\]))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
         End If
         ' ORDER BY is appended after the optional WHERE, as SQL requires, e.g. "… FROM [Customer]
         ' WHERE [fldCustomerActive] = @fldCustomerActive ORDER BY " followed by OrderByTerm's
         ' result.
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            dbCmd.CommandTimeout = 30
            dbCmd.Parameters.AddRange(aspParams)
            Using dbDA As New SqlDataAdapter(dbCmd)
               dtCustomer = New clsDtCustomer
               dbDA.Fill(dtCustomer)
            End Using
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataTable: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return dtCustomer
   End Function

   ''' <summary>
   ''' Table-returning form of the LIKE filter over the caller's connection: string values are
   ''' matched as patterns, other values by equality, and all matching rows are returned.
   ''' </summary>
   Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection,
   ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomer
      Dim dtCustomer As clsDtCustomer

      Try
         Dim astrWHERE As New List(Of String)

         Dim strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]"
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. " _
               & "Parameter: " & spParam.ParameterName)
            End If
            ' Mixing is allowed, so @fldCustomerName = "B%" with @fldCustomerActive = True gives
            ' "[fldCustomerName] LIKE @fldCustomerName AND [fldCustomerActive] =
            ' @fldCustomerActive".
            If TypeOf (spParam.Value) Is String Then
               astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
               & "LIKE " & spParam.ParameterName)
            Else
               astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
               & "= " & spParam.ParameterName)
            End If
         Next
         If astrWHERE.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWHERE.ToArray(), " AND ")
         End If
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            dbCmd.CommandTimeout = 30
            dbCmd.Parameters.AddRange(aspParams)
            Using dbDA As New SqlDataAdapter(dbCmd)
               dtCustomer = New clsDtCustomer
               dbDA.Fill(dtCustomer)
            End Using
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataTable: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return dtCustomer
   End Function

   ''' <summary>
   ''' Like GetDataTableLike, but sorts the result by a checked sort expression; the clauses are
   ''' built first, then the sort text is validated, then everything goes in one query.
   ''' </summary>
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
   ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomer
      Dim dtCustomer As clsDtCustomer

      Try
         Dim astrWHERE As New List(Of String)

         Dim strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]"
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. " _
               & "Parameter: " & spParam.ParameterName)
            End If
            If TypeOf (spParam.Value) Is String Then
               astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
               & "LIKE " & spParam.ParameterName)
            Else
               astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] " _
               & "= " & spParam.ParameterName)
            End If
         Next
         If astrWHERE.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWHERE.ToArray(), " AND ")
         End If
         ' The same pattern as the other Sort methods; a refused expression is wrapped by the
         ' Catch below like any other failure.
         If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(?:(?:\w+|\[[\w\s]+\])(?:\.(?:\w+|\[[\w\s]+\]))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\w+|\[[\w\s]+\])(?:\.(?:\w+|\[[\w\s]+\]))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
         End If
         ' Comes after the WHERE clause so the filter and the sort run as one statement on the
         ' server.
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            dbCmd.CommandTimeout = 30
            dbCmd.Parameters.AddRange(aspParams)
            Using dbDA As New SqlDataAdapter(dbCmd)
               dtCustomer = New clsDtCustomer
               dbDA.Fill(dtCustomer)
            End Using
         End Using

      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataTable: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return dtCustomer
   End Function

   ''' <summary>
   ''' Returns a table holding the rows whose fldCustomerID equals the argument, over the caller's
   ''' connection; an unknown ID gives an empty table, unlike GetDataRow, which returns Nothing.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldCustomerID As Long) As clsDtCustomer
      Dim dtCustomer As clsDtCustomer
      Try
         Const strSQL As String = "" _
         & "SELECT" _
         & " [fldCustomerID]" _
         & ", [fldCustomerCode]" _
         & ", [fldCustomerName]" _
         & ", [fldCustomerAddress]" _
         & ", [fldCustomerCity]" _
         & ", [fldCustomerState]" _
         & ", [fldCustomerPostcode]" _
         & ", [fldCustomerTel]" _
         & ", [fldCustomerFax]" _
         & ", [fldCustomerEmail]" _
         & ", [fldCustomerWeb]" _
         & ", [fldCustomerABN]" _
         & ", [fldCustomerContact1]" _
         & ", [fldCustomerContact2]" _
         & ", [fldCustomerActive]" _
         & ", [fldCustomerPoints]" _
         & " FROM [Customer]" _
         & " WHERE [fldCustomerID] = @fldCustomerID"
         Using dbCmd As New SqlCommand(strSQL, scConnection)
            dbCmd.CommandTimeout = 30
            ' Typed as bigint from the Long argument, so no conversion of the ID happens in the
            ' SQL text.
            dbCmd.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
            Using dbDA As New SqlDataAdapter(dbCmd)
               dtCustomer = New clsDtCustomer
               dbDA.Fill(dtCustomer)
            End Using
         End Using
      Catch exThreadAbort As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbCustomer.GetDataTable: " _
            & "Error retrieving data from table ""Customer"": " _
            & ex.Message, ex)
      End Try

      Return dtCustomer
   End Function
#End Region

End Class
