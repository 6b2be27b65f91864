Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbUnitMeasure

#Region "Get datatset"

#Region "GetRecordLike functions"

  ''' =================================================================================================
  ''' <summary>
  ''' Retrieves a dataset containing data from table UnitMeasure
  ''' </summary>
  ''' <param name="scConnection">An open SQL connection</param>
  ''' <param name="stTransaction">The parent transaction, or Nothing</param>
  ''' <param name="aspParams">An array containing criteria parameters, or an empty array</param>
  ''' <returns>Returns a clsDsUnitMeasure dataset, filled with data
  ''' <para>Records are matched using the LIKE operator; where strings are involved, the caller is expected 
  ''' to supply wildcard character in the parameter values: '%' to match zero, one or more characters,
  ''' and '_' to match one character.</para>
  ''' </returns>
  ''' =================================================================================================
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsUnitMeasure
    ' scConnection and stTransaction belong to the caller and are not closed or disposed here. A
    ' non-Nothing stTransaction must belong to scConnection. Fill opens a closed connection itself
    ' and closes it again, and leaves an already open one open.
    Try
      'Build the SQL SELECT statement
      Dim lstrSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      Dim lspParams As SqlParameter
      Dim lstrFields As New List(Of String)
      For Each lspParams In aspParams
        ' Each parameter name doubles as the column name: "@fldUnitMeasureActive" becomes
        ' "[fldUnitMeasureActive] = @fldUnitMeasureActive", so names must match columns of
        ' UnitMeasure. Trim strips '@' from both ends of the name. A name without the leading '@'
        ' throws before any command is built.
        If Not lspParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParams.ParameterName)
        ' Only a String value gets LIKE. Nothing, DBNull.Value, numbers and Booleans get "=". So a
        ' Value of "k%" matches every unit starting with k, while True on "@fldUnitMeasureActive"
        ' is compared exactly. A string with no '%', '_' or '[' matches through LIKE as an exact
        ' match.
        If TypeOf lspParams.Value Is String Then
          lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParams.ParameterName)
        Else
          lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParams.ParameterName)
        End If
      Next
      ' With no parameters there is no WHERE and every row is returned. Several criteria are
      ' joined with AND, so a row must meet all of them.
      If lstrFields.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")

      'Create the new dataset
      Using lcmdCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
        ' The thirty seconds apply to running the query. A timeout surfaces as a SqlException and
        ' is wrapped below like any other error.
        lcmdCommand.CommandTimeout = 30
        ' The caller's own parameter objects are attached to this command. An SqlParameter can sit
        ' in only one command's collection at a time, so the same objects must not be shared with
        ' another live command.
        lcmdCommand.Parameters.AddRange(aspParams)
        Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
          ' The result is held in the function's own name and assigned only after the command is
          ' built. Fill writes to the dataset table named "UnitMeasure" and creates that table if
          ' the dataset has none.
          GetRecordLike = New clsDsUnitMeasure
          'Fill the dataset
          ldadAdapter.Fill(GetRecordLike, "UnitMeasure")
        End Using
      End Using

    Catch lexcAbort As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unwrapped so the general handler below does not hide the
      ' abort inside an ApplicationException. This clause must stay before the Exception clause,
      ' or it would never be reached.
      Throw
    Catch lexcError As Exception
      ' The original exception is kept as InnerException, and its message is copied into the new
      ' one for display.
      Throw New ApplicationException("clsDbUnitMeasure.GetRecord: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Function

#End Region

#Region "Fill by Open Connection Without Parameters"

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)
    ' Fill adds rows to the dataset's "UnitMeasure" table without clearing it first. If that table
    ' has no primary key, calling this twice on the same dataset leaves every row in it twice.
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      'Open a connection to the database
      Using lscnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        lscnConnection.Open()
        'Fill the dataset
        Using lcmdCommand As New SqlCommand(lstrSQL, lscnConnection)
          lcmdCommand.CommandTimeout = 30
          Using lsdaAdapter As New SqlDataAdapter(lcmdCommand)
            lsdaAdapter.Fill(dsDataSet, "UnitMeasure")
          End Using
        End Using
        ' Close returns the connection to the pool as soon as Fill is done. The Using block
        ' disposes it again afterwards, which has no further effect.
        lscnConnection.Close()
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' The records returned are sorted according to field name(s) passed in in the strOrderBy parameter
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="strOrderBy">A string listing field names, separated by commas; these fields are used to order the data. Ex. "fieldname1 [DESC], fieldname 2 [DESC], ..."</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      ' The sort expression is checked before it is spliced into the SQL text, because column
      ' names in ORDER BY cannot be passed as parameters. An invalid expression throws here,
      ' before any connection is opened.
      CheckUnitMeasureOrderBy(strOrderBy)
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] ORDER BY " & strOrderBy

      'Open a connection to the database
      Using lscnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        lscnConnection.Open()
        'Fill the dataset
        Using lcmdCommand As New SqlCommand(lstrSQL, lscnConnection)
          lcmdCommand.CommandTimeout = 30
          Using lsdaAdapter As New SqlDataAdapter(lcmdCommand)
            lsdaAdapter.Fill(dsDataSet, "UnitMeasure")
          End Using
        End Using
        lscnConnection.Close()
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

#End Region

#Region "Fill by Open Connection With Parameters"

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="aspParams">A parameter array containing the search criteria</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    ' All parameter names are validated before the connection is opened, so a malformed name costs
    ' no round trip to the server.
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      Dim lspParams As SqlParameter  'One of the parameter objects from aspParams
      Dim lstrFields As New List(Of String) 'An array of field clauses - used to build the WHERE clause of the selct statement
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      'Check the params issued by the caller to make sure they are properly formed
      For Each lspParams In aspParams
        If Not lspParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParams.ParameterName)
        ' Unlike the Like overloads, every value here, string or not, is compared with "=", so '%'
        ' and '_' in a string match only themselves.
        lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParams.ParameterName)
      Next
      ' With an empty parameter array there is no WHERE clause, and the whole table is loaded.
      If lstrFields.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")

      'Open a connection to the database
      Using lscnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        lscnConnection.Open()
        'Fill the dataset
        Using lcmdCommand As New SqlCommand(lstrSQL, lscnConnection)
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            ldadAdapter.Fill(dsDataSet, "UnitMeasure")
          End Using
        End Using
        lscnConnection.Close()
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' The records returned are sorted according to field name(s) passed in in the strOrderBy parameter
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="strOrderBy">A string listing field names, separated by commas; these fields are used to order the data. Ex. "fieldname1 [DESC], fieldname 2 [DESC], ..."</param>
  ''' <param name="aspParams">A parameter array containing the search criteria</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      Dim lspParams As SqlParameter  'One of the parameter objects from aspParams
      Dim lstrFields As New List(Of String) 'An array of field clauses - used to build the WHERE clause of the selct statement
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      'Check the params issued by the caller to make sure they are properly formed
      For Each lspParams In aspParams
        If Not lspParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParams.ParameterName)
        lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParams.ParameterName)
      Next
      If lstrFields.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")
      ' SQL Server requires ORDER BY to follow WHERE, so the sort is appended only after the
      ' criteria.
      CheckUnitMeasureOrderBy(strOrderBy)
      lstrSQL &= " ORDER BY " & strOrderBy

      'Open a connection to the database
      Using lscnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        lscnConnection.Open()
        'Fill the dataset
        Using lcmdCommand As New SqlCommand(lstrSQL, lscnConnection)
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            ldadAdapter.Fill(dsDataSet, "UnitMeasure")
          End Using
        End Using
        lscnConnection.Close()
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure. 
  ''' Records are matched using the LIKE operator; where strings are involved, the caller is expected 
  ''' to supply wildcard character in the parameter values: '%' to match zero, one or more characters,
  ''' and '_' to match one character.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="aspParams">A parameter array containing the search criteria</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    ' The criteria follow the same rules as GetRecordLike: String values use LIKE, all other
    ' values use "=", and an empty array returns every row.
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      Dim lspParams As SqlParameter  'One of the parameter objects from aspParams
      Dim lstrFields As New List(Of String) 'An array of field clauses - used to build the WHERE clause of the selct statement
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      'Check the params issued by the caller to make sure they are properly formed
      For Each lspParams In aspParams
        If Not lspParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParams.ParameterName)
        If TypeOf lspParams.Value Is String Then
          lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParams.ParameterName)
        Else
          lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParams.ParameterName)
        End If
      Next
      If lstrFields.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")

      'Open a connection to the database
      Using lscnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        lscnConnection.Open()
        'Fill the dataset
        Using lcmdCommand As New SqlCommand(lstrSQL, lscnConnection)
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            ldadAdapter.Fill(dsDataSet, "UnitMeasure")
          End Using
        End Using
        lscnConnection.Close()
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' The records returned are sorted according to field name(s) passed in in the strOrderBy parameter
  ''' Records are matched using the LIKE operator; where strings are involved, the caller is expected 
  ''' to supply wildcard character in the parameter values: '%' to match zero, one or more characters,
  ''' and '_' to match one character.
  ''' </summary>
  ''' <param name="strOrderBy">A string listing field names, separated by commas; these fields are used to order the data. Ex. "fieldname1 [DESC], fieldname 2 [DESC], ..."</param>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="aspParams">A parameter array containing the search criteria</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      Dim lspParams As SqlParameter  'One of the parameter objects from aspParams
      Dim lstrFields As New List(Of String) 'An array of field clauses - used to build the WHERE clause of the selct statement
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      'Check the params issued by the caller to make sure they are properly formed
      For Each lspParams In aspParams
        If Not lspParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParams.ParameterName)
        If TypeOf lspParams.Value Is String Then
          lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParams.ParameterName)
        Else
          lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParams.ParameterName)
        End If
      Next
      If lstrFields.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")
      ' The sort is checked and appended last, after the LIKE criteria, for the same ordering
      ' reason as in FillSort.
      CheckUnitMeasureOrderBy(strOrderBy)
      lstrSQL &= " ORDER BY " & strOrderBy

      'Open a connection to the database
      Using lscnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        lscnConnection.Open()
        'Fill the dataset
        Using lcmdCommand As New SqlCommand(lstrSQL, lscnConnection)
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            ldadAdapter.Fill(dsDataSet, "UnitMeasure")
          End Using
        End Using
        lscnConnection.Close()
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

#End Region

#Region "Fill by Primary Key By Open Connection Without Parameters"

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure without parameters
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="strfldUnitMeasure">A key value</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldUnitMeasure As String)
    ' The key travels as a parameter and is never spliced into the SQL text, so any string value
    ' is safe to pass as the key.
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE [fldUnitMeasure] = @fldUnitMeasure"
      'Open a connection to the database
      Using lscnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        lscnConnection.Open()
        'Fill the dataset
        Using lcmdCommand As New SqlCommand(lstrSQL, lscnConnection)
          lcmdCommand.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the String argument and sends it as NVarChar. A
          ' Nothing key leaves the value unset, SQL Server then reports the parameter as not
          ' supplied, and that error is rethrown as an ApplicationException.
          lcmdCommand.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            ldadAdapter.Fill(dsDataSet, "UnitMeasure")
          End Using
        End Using
        lscnConnection.Close()
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure without parameters
  ''' The records returned are sorted according to field name(s) passed in in the strOrderBy parameter
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="strOrderBy">A string listing field names, separated by commas; these fields are used to order the data. Ex. "fieldname1 [DESC], fieldname 2 [DESC], ..."</param>
  ''' <param name="strfldUnitMeasure">A key value</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldUnitMeasure As String)
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      CheckUnitMeasureOrderBy(strOrderBy)
      ' The WHERE and ORDER BY clauses are fixed in a single literal, so only the checked sort
      ' text varies between calls.
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE [fldUnitMeasure] = @fldUnitMeasure ORDER BY " & strOrderBy
      'Open a connection to the database
      Using lscnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        lscnConnection.Open()
        'Fill the dataset
        Using lcmdCommand As New SqlCommand(lstrSQL, lscnConnection)
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            ldadAdapter.Fill(dsDataSet, "UnitMeasure")
          End Using
        End Using
        lscnConnection.Close()
      End Using

    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

#End Region

#Region "Fill by Primary Key By Transaction Without Parameters"

#End Region

#Region "Fill by Primary Key By Connection Without Parameters"

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="scConnection">An open connection to the database</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
    ' The caller owns this connection, and it is neither closed nor disposed here. Fill opens it
    ' if it is closed and closes it again afterwards. The connection must not have a pending local
    ' transaction, because SqlClient requires such a transaction to be set on every command and
    ' none is set here. GetRecordLike takes a transaction for that case.
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      'Fill the dataset
      Using lcmdCommand As New SqlCommand(lstrSQL, scConnection)
        lcmdCommand.CommandTimeout = 30
        Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
          ldadAdapter.Fill(dsDataSet, "UnitMeasure")
        End Using
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' The records returned are sorted according to field name(s) passed in in the strOrderBy parameter
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="strOrderBy">A string listing field names, separated by commas; these fields are used to order the data. Ex. "fieldname1 [DESC], fieldname 2 [DESC], ..."</param>
  ''' <param name="scConnection">An open connection to the database</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      ' The check runs before the command touches the caller's connection, so a rejected sort
      ' expression leaves the connection as it was.
      CheckUnitMeasureOrderBy(strOrderBy)
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] ORDER BY " & strOrderBy

      'Fill the dataset
      Using lcmdCommand As New SqlCommand(lstrSQL, scConnection)
        lcmdCommand.CommandTimeout = 30
        Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
          ldadAdapter.Fill(dsDataSet, "UnitMeasure")
        End Using
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

#End Region

#Region "Fill by Primary Key By Connection With Parameters"

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="scConnection">An open connection to the database</param>
  ''' <param name="aspParams">A parameter array containing the search criteria</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    ' The exact-match rules of the connection-string overload apply here: every value is compared
    ' with "=". The connection itself is owned by the caller, as in the overload above.
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      Dim lspParams As SqlParameter  'One of the parameter objects from aspParams
      Dim lstrFields As New List(Of String) 'An array of field clauses - used to build the WHERE clause of the selct statement
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      'Check the params issued by the caller to make sure they are properly formed
      For Each lspParams In aspParams
        If Not lspParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParams.ParameterName)
        lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParams.ParameterName)
      Next
      If lstrFields.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")

      'Fill the dataset
      Using lcmdCommand As New SqlCommand(lstrSQL, scConnection)
        lcmdCommand.CommandTimeout = 30
        ' The caller's parameter objects are attached directly, so the same single-collection rule
        ' as in GetRecordLike applies.
        lcmdCommand.Parameters.AddRange(aspParams)
        Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
          ldadAdapter.Fill(dsDataSet, "UnitMeasure")
        End Using
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' The records returned are sorted according to field name(s) passed in in the strOrderBy parameter
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="strOrderBy">A string listing field names, separated by commas; these fields are used to order the data. Ex. "fieldname1 [DESC], fieldname 2 [DESC], ..."</param>
  ''' <param name="scConnection">An open connection to the database</param>
  ''' <param name="aspParams">A parameter array containing the search criteria</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      Dim lspParams As SqlParameter  'One of the parameter objects from aspParams
      Dim lstrFields As New List(Of String) 'An array of field clauses - used to build the WHERE clause of the selct statement
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      'Check the params issued by the caller to make sure they are properly formed
      For Each lspParams In aspParams
        If Not lspParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParams.ParameterName)
        lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParams.ParameterName)
      Next
      If lstrFields.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")
      ' The sort is validated only after the criteria have been built, so a bad parameter name is
      ' reported before a bad sort expression.
      CheckUnitMeasureOrderBy(strOrderBy)
      lstrSQL &= " ORDER BY " & strOrderBy

      'Fill the dataset
      Using lcmdCommand As New SqlCommand(lstrSQL, scConnection)
        lcmdCommand.CommandTimeout = 30
        lcmdCommand.Parameters.AddRange(aspParams)
        Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
          ldadAdapter.Fill(dsDataSet, "UnitMeasure")
        End Using
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' Records are matched using the LIKE operator; where strings are involved, the caller is expected 
  ''' to supply wildcard character in the parameter values: '%' to match zero, one or more characters,
  ''' and '_' to match one character.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="scConnection">An open connection to the database</param>
  ''' <param name="aspParams">A parameter array containing the search criteria</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    ' String values use LIKE and all other values use "=". The connection is used as supplied and
    ' left in the state Fill found it.
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      Dim lspParams As SqlParameter  'One of the parameter objects from aspParams
      Dim lstrFields As New List(Of String) 'An array of field clauses - used to build the WHERE clause of the selct statement
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      'Check the params issued by the caller to make sure they are properly formed
      For Each lspParams In aspParams
        If Not lspParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParams.ParameterName)
        If TypeOf lspParams.Value Is String Then
          lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParams.ParameterName)
        Else
          lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParams.ParameterName)
        End If
      Next
      If lstrFields.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")

      'Fill the dataset
      Using lcmdCommand As New SqlCommand(lstrSQL, scConnection)
        lcmdCommand.CommandTimeout = 30
        lcmdCommand.Parameters.AddRange(aspParams)
        Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
          ldadAdapter.Fill(dsDataSet, "UnitMeasure")
        End Using
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' The records returned are sorted according to field name(s) passed in in the strOrderBy parameter
  ''' Records are matched using the LIKE operator; where strings are involved, the caller is expected 
  ''' to supply wildcard character in the parameter values: '%' to match zero, one or more characters,
  ''' and '_' to match one character.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="strOrderBy">A string listing field names, separated by commas; these fields are used to order the data. Ex. "fieldname1 [DESC], fieldname 2 [DESC], ..."</param>
  ''' <param name="scConnection">An open connection to the database</param>
  ''' <param name="aspParams">A parameter array containing the search criteria</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      Dim lspParams As SqlParameter  'One of the parameter objects from aspParams
      Dim lstrFields As New List(Of String) 'An array of field clauses - used to build the WHERE clause of the selct statement
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
      'Check the params issued by the caller to make sure they are properly formed
      For Each lspParams In aspParams
        If Not lspParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParams.ParameterName)
        If TypeOf lspParams.Value Is String Then
          lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParams.ParameterName)
        Else
          lstrFields.Add("[" & lspParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParams.ParameterName)
        End If
      Next
      ' With no criteria the statement goes straight from FROM to ORDER BY. That is still valid
      ' SQL, and it sorts the whole table.
      If lstrFields.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")
      CheckUnitMeasureOrderBy(strOrderBy)
      lstrSQL &= " ORDER BY " & strOrderBy

      'Fill the dataset
      Using lcmdCommand As New SqlCommand(lstrSQL, scConnection)
        lcmdCommand.CommandTimeout = 30
        lcmdCommand.Parameters.AddRange(aspParams)
        Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
          ldadAdapter.Fill(dsDataSet, "UnitMeasure")
        End Using
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

#End Region

#Region "Fill by Primary Key By Connection Without Parameters"

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="scConnection">An open connection to the database</param>
  ''' <param name="strfldUnitMeasure">A key value</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strfldUnitMeasure As String)
    ' This is a key lookup on the caller's connection. The key is sent as a parameter, with the
    ' same Nothing rule as the connection-string key overload.
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE [fldUnitMeasure] = @fldUnitMeasure"
      'Fill the dataset
      Using lcmdCommand As New SqlCommand(lstrSQL, scConnection)
        lcmdCommand.CommandTimeout = 30
        lcmdCommand.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
        Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
          ldadAdapter.Fill(dsDataSet, "UnitMeasure")
        End Using
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

  ''' =================================================================================================
  ''' <summary>
  ''' Fills a standard dataset with data from table UnitMeasure
  ''' The records returned are sorted according to field name(s) passed in in the strOrderBy parameter
  ''' </summary>
  ''' <param name="dsDataSet">The dataset to be filled</param>
  ''' <param name="strOrderBy">A string listing field names, separated by commas; these fields are used to order the data. Ex. "fieldname1 [DESC], fieldname 2 [DESC], ..."</param>
  ''' <param name="scConnection">An open connection to the database</param>
  ''' <param name="strfldUnitMeasure">A key value</param>
  ''' =================================================================================================
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldUnitMeasure As String)
    Try
      Dim lstrSQL As String 'The SQL SELECT statement 
      CheckUnitMeasureOrderBy(strOrderBy)
      ' The sort text is spliced in only after CheckUnitMeasureOrderBy has accepted it, and the
      ' key stays a parameter.
      lstrSQL = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE [fldUnitMeasure] = @fldUnitMeasure ORDER BY " & strOrderBy
      'Fill the dataset
      Using lcmdCommand As New SqlCommand(lstrSQL, scConnection)
        lcmdCommand.CommandTimeout = 30
        lcmdCommand.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
        Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
          ldadAdapter.Fill(dsDataSet, "UnitMeasure")
        End Using
      End Using
    Catch lexcAbort As System.Threading.ThreadAbortException
      Throw
    Catch lexcError As Exception
      Throw New ApplicationException("clsDbUnitMeasure.Fill: Error retrieving data from table ""UnitMeasure"": " & lexcError.Message, lexcError)
    End Try
  End Sub

#End Region

#End Region


End Class
