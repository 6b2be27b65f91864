Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Xml.Serialization

Partial Friend NotInheritable Class clsRalbetoDbReturns
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    ' Only a comma-separated list of column names, bare or bracketed, optionally dotted and each
    ' optionally followed by ASC or DESC, passes, so "[TimeStamp] DESC, [ReturnID]" is accepted
    ' while any other words, quotes, semicolons, dashes and parentheses throw. An empty string
    ' matches because the list is optional. Nothing skips the check. Both leave the rows unsorted.
    If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
      ' Every caller builds its SQL inside its own Try, so this exception reaches the caller
      ' wrapped in a second ApplicationException, with this one as InnerException.
      Throw New ApplicationException("Invalid ORDER BY clause: " + strOrderBy)
    End If
    Return OrderByTerm(strOrderBy)
  End Function

  ''' <summary>
  ''' Reads the returns with this ID into a typed table. The ID is passed as a parameter, never
  ''' written into the SQL text.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal intReturnID As Integer) _
      As clsRalbetoDtReturns
    Dim strSQL As String
    Dim dtTable As clsRalbetoDtReturns

    Try
      ' Get SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]" + _
               " WHERE [ReturnID] = @ReturnID"

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          ' The timeout is in seconds. At 15 it is half the SqlCommand default of 30, so a slow
          ' query fails sooner and surfaces through the wrapper below.
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddWithValue("@ReturnID", intReturnID)

          ' Create data set
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dtTable = New clsRalbetoDtReturns
            ' Filling the typed table directly hands the caller clsRalbetoDtReturns columns and rows
            ' without going through a data set.
            adapter.Fill(dtTable)
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      ' ThreadAbortException is caught first so that it propagates as itself. Every other error is
      ' wrapped here with the method name, and the original is kept as InnerException.
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataTable: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    ' Any error throws, so the table returned here is never Nothing. It is empty when no row has
    ' this ID.
    Return dtTable
  End Function

  ''' <summary>
  ''' This is GetDataTable plus a caller-supplied sort, which is appended after the WHERE clause
  ''' once it passes CheckOrderBy.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
      ByVal intReturnID As Integer) _
      As clsRalbetoDtReturns
    Dim strSQL As String
    Dim dtTable As clsRalbetoDtReturns

    ' CheckOrderBy runs inside this Try, so a rejected sort surfaces as the wrapped
    ' ApplicationException below rather than its own.
    Try
      ' Get SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]" + _
               " WHERE [ReturnID] = @ReturnID" + _
               " ORDER BY " + CheckOrderBy(strOrderBy)

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddWithValue("@ReturnID", intReturnID)

          ' Create data set
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dtTable = New clsRalbetoDtReturns
            adapter.Fill(dtTable)
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataTable: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dtTable
  End Function

  ''' <summary>
  ''' No filter and no ORDER BY, so every row of Returns comes back in whatever order SQL Server
  ''' produces.
  ''' </summary>
  Friend Shared Function GetDataSet() As clsRalbetoDsReturns
    Dim strSQL As String
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]"

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Create data adapter
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            ' Fill puts the rows into the data set's table named "Returns", and creates an untyped
            ' table of that name if none exists. The name must stay in step with the table the
            ' callers read.
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataSet: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' Returns every row, sorted by the caller's text, which follows ORDER BY verbatim once
  ''' CheckOrderBy accepts it.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) _
      As clsRalbetoDsReturns
    Dim strSQL As String
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]" + _
               " ORDER BY " + CheckOrderBy(strOrderBy)

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Create data adapter
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataSet: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' Filters by equality on each parameter's column. The parameters become both the WHERE clause
  ''' and the command's values.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() _
      As SqlParameter) As clsRalbetoDsReturns
    Dim prmThisParam As SqlParameter
    Dim strSQL As String
    ' Holds one condition per parameter, in the order the parameters are given, and the conditions
    ' are joined with AND.
    Dim lstWhere As New List(Of String)
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get basic SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]"

      ' Add parameters to command
      For Each prmThisParam In aspParams
        ' The same name goes into the SQL text as the placeholder, so a name without the leading
        ' '@' would not bind to its parameter.
        If Not prmThisParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " + _
              prmThisParam.ParameterName)
        End If

        ' The parameter name is also the column name: "@VehicleID" becomes "[VehicleID] =
        ' @VehicleID". Each name must therefore match a column of Returns. Trim removes '@' from
        ' both ends of the name.
        lstWhere.Add("[" + prmThisParam.ParameterName.Trim("@"c) + "] = " + _
                     prmThisParam.ParameterName)
      Next
      ' With no parameters no WHERE is added and every row of Returns comes back. A repeated name
      ' repeats its condition and adds the parameter to the command twice.
      If lstWhere.Count > 0 Then
        ' Two filters give " WHERE [VehicleID] = @VehicleID AND [EmployeeID] = @EmployeeID", so a
        ' row must satisfy every condition.
        strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
      End If

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddRange(aspParams)
          ' Create data set
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataSet: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' The WHERE clause is built from the parameters first and the checked ORDER BY is appended last,
  ''' as SQL requires that order.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsReturns
    Dim prmThisParam As SqlParameter
    Dim strSQL As String
    Dim lstWhere As New List(Of String)
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get basic SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]"

      ' Add parameters to command
      For Each prmThisParam In aspParams
        If Not prmThisParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " + _
              prmThisParam.ParameterName)
        End If

        lstWhere.Add("[" + prmThisParam.ParameterName.Trim("@"c) + "] = " + _
                     prmThisParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        ' With no parameters the SQL goes straight from FROM to ORDER BY, and all rows come back
        ' sorted.
        strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
      End If

      ' Append ORDER BY clause
      strSQL += " ORDER BY " + CheckOrderBy(strOrderBy)

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddRange(aspParams)

          ' Create data adapter
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataSet: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' This is like the equality overload, except that String values are matched with LIKE.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() _
      As SqlParameter) As clsRalbetoDsReturns
    Dim prmThisParam As SqlParameter
    Dim strSQL As String
    Dim lstWhere As New List(Of String)
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get basic SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]"

      ' Add parameters to command
      For Each prmThisParam In aspParams
        If Not prmThisParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " + _
              prmThisParam.ParameterName)
        End If

        ' Only String values are compared with LIKE, so the caller supplies the wildcards. An
        ' InvoiceNo of "INV%" matches every invoice number starting with INV. A value without %, _
        ' or [ ] matches only its exact text. Any other type, DBNull included, uses =.
        If TypeOf prmThisParam.Value Is String Then
          lstWhere.Add("[" + prmThisParam.ParameterName.Trim("@"c) + "] LIKE " + _
                       prmThisParam.ParameterName)
        Else
          lstWhere.Add("[" + prmThisParam.ParameterName.Trim("@"c) + "] = " + _
                       prmThisParam.ParameterName)
        End If
      Next

      If lstWhere.Count > 0 Then
        strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
      End If

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddRange(aspParams)

          ' Create data set
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataSet: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' This combines the LIKE filtering of GetDataSetLike with a checked ORDER BY appended after the
  ''' WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsReturns
    Dim prmThisParam As SqlParameter
    Dim strSQL As String
    Dim lstWhere As New List(Of String)
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get basic SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]"

      ' Add parameters to command
      For Each prmThisParam In aspParams
        If Not prmThisParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " + _
              prmThisParam.ParameterName)
        End If

        ' The rule is the same as in GetDataSetLike: String values use LIKE with caller-supplied
        ' wildcards, and all other values use =.
        If TypeOf prmThisParam.Value Is String Then
          lstWhere.Add("[" + prmThisParam.ParameterName.Trim("@"c) + "] LIKE " + _
                       prmThisParam.ParameterName)
        Else
          lstWhere.Add("[" + prmThisParam.ParameterName.Trim("@"c) + "] = " + _
                       prmThisParam.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
      End If

      ' Append ORDER BY clause
      strSQL += " ORDER BY " + CheckOrderBy(strOrderBy)

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddRange(aspParams)

          ' Create data set
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataSet: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' This is the data set form of GetDataTable(intReturnID). Its Returns table is empty when no row
  ''' has this ID.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal intReturnID As Integer) _
      As clsRalbetoDsReturns
    Dim strSQL As String
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]" + _
               " WHERE [ReturnID] = @ReturnID"

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddWithValue("@ReturnID", intReturnID)

          ' Create data set
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataSet: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' The sort is appended after the ID filter. Like every sorted overload, it throws when the text
  ''' fails CheckOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
      ByVal intReturnID As Integer) _
      As clsRalbetoDsReturns
    Dim strSQL As String
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]" + _
               " WHERE [ReturnID] = @ReturnID" + _
               " ORDER BY " + CheckOrderBy(strOrderBy)

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddWithValue("@ReturnID", intReturnID)

          ' Create data set
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataSet: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' Despite the name, this returns a data set, not a row. Its Returns table holds zero rows when
  ''' no record has this ID.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal intReturnID As Integer) As clsRalbetoDsReturns
    Dim strSQL As String
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]" + _
               " WHERE [ReturnID] = @ReturnID"

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddWithValue("@ReturnID", intReturnID)

          ' Create data set
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetRecord: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' The equality filters here are the same as in GetDataSet. Nothing limits the result to one row,
  ''' so every matching row is returned.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsReturns
    Dim prmThisParam As SqlParameter
    Dim strSQL As String
    Dim lstWhere As New List(Of String)
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get basic SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]"

      ' Add parameters to command
      For Each prmThisParam In aspParams
        If Not prmThisParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " + _
              prmThisParam.ParameterName)
        End If

        lstWhere.Add("[" + prmThisParam.ParameterName.Trim("@"c) + "] = " + _
                     prmThisParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
      End If

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddRange(aspParams)

          ' Create data set
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetRecord: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' This uses the same LIKE rule as GetDataSetLike, and its errors are reported under the
  ''' GetRecord name.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() _
      As SqlParameter) As clsRalbetoDsReturns
    Dim prmThisParam As SqlParameter
    Dim strSQL As String
    Dim lstWhere As New List(Of String)
    Dim dsRetVal As clsRalbetoDsReturns

    Try
      ' Get basic SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]"

      ' Add parameters to command
      For Each prmThisParam In aspParams
        If Not prmThisParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " + _
              prmThisParam.ParameterName)
        End If

        ' String values use LIKE and others use =. A pattern can match many rows, and all of them
        ' are returned, not just one.
        If TypeOf prmThisParam.Value Is String Then
          lstWhere.Add("[" + prmThisParam.ParameterName.Trim("@"c) + "] LIKE " + _
                       prmThisParam.ParameterName)
        Else
          lstWhere.Add("[" + prmThisParam.ParameterName.Trim("@"c) + "] = " + _
                       prmThisParam.ParameterName)
        End If
      Next

      If lstWhere.Count > 0 Then
        strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
      End If

      ' Initialise database connection
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' Initialise command object
        Using cmdToExecute As New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 15

          ' Add parameters
          cmdToExecute.Parameters.AddRange(aspParams)

          ' Create data set
          Using adapter As New SqlDataAdapter(cmdToExecute)
            dsRetVal = New clsRalbetoDsReturns
            adapter.Fill(dsRetVal, "Returns")
          End Using
        End Using

        ' Close connection
        scConnection.Close()
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetRecord: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return dsRetVal
  End Function

  ''' <summary>
  ''' This uses the caller's connection and never disposes it. Fill opens the connection if it is
  ''' closed and closes it again afterwards, and leaves an already open connection open.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) _
      As clsRalbetoDbReturns.clsRalbetoDrReturns
    Dim strSQL As String
    Dim drRow As clsRalbetoDrReturns = Nothing

    Try
      ' Get SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]"

      ' Initialise command object
      Using cmdToExecute As New SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 15

        ' Create data adapter
        Using adapter As New SqlDataAdapter(cmdToExecute)
          Using dtTable As New clsRalbetoDtReturns
            adapter.Fill(dtTable)

            ' Extract data from table
            If dtTable.Rows.Count > 0 Then
              ' Only the first row is kept. The query has no ORDER BY, so which row comes first is
              ' up to SQL Server. With no rows the result stays Nothing.
              drRow = DirectCast(dtTable.Rows(0), clsRalbetoDrReturns)
            End If
          End Using
        End Using
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataRow: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return drRow
  End Function

  ''' <summary>
  ''' This also uses the caller's connection. With no parameters it reads the whole table and
  ''' returns its first row, just like the overload above.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDbReturns.clsRalbetoDrReturns
    Dim prmThisParam As SqlParameter
    Dim strSQL As String
    Dim lstWhere As New List(Of String)
    Dim drRow As clsRalbetoDrReturns = Nothing

    Try
      ' Get basic SQL command to execute
      strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp]," + _
               " [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason]," + _
               " [CompanyName]" + _
               " FROM [Returns]"

      ' Add parameters to command
      For Each prmThisParam In aspParams
        If Not prmThisParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " + _
              prmThisParam.ParameterName)
        End If

        lstWhere.Add("[" + prmThisParam.ParameterName.Trim("@"c) + "] = " + _
                     prmThisParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
      End If

      ' Initialise command object
      Using cmdToExecute As New SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 15

        ' Add parameters
        cmdToExecute.Parameters.AddRange(aspParams)

        ' Create data adapter
        Using adapter As New SqlDataAdapter(cmdToExecute)
          Using dtTable As New clsRalbetoDtReturns
            adapter.Fill(dtTable)

            ' Extract data from table
            If dtTable.Rows.Count > 0 Then
              ' When several rows match the filters, only the first is returned and the rest are
              ' dropped. When none match, Nothing is returned.
              drRow = DirectCast(dtTable.Rows(0), clsRalbetoDrReturns)
            End If
          End Using
        End Using
      End Using

    Catch excError As ThreadAbortException
      'Don't create error table for this exception
      'All errors are written to log at application level
      Throw

    Catch excError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbReturns.GetDataRow: Error retrieving data" + _
        " from table ""Returns"": " + excError.Message, _
        excError)
    End Try

    Return drRow
  End Function

End Class
