Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductGroup

  ''' <summary>
  ''' Accepts only a comma-separated list of names made of word characters, dots and square
  ''' brackets, each optionally followed by ASC or DESC in any case. "[ProductGroupDescription]
  ''' desc, ProductGroupID" matches. An empty string, quotes, semicolons, parentheses, or a second
  ''' word other than ASC/DESC do not.
  ''' </summary>
  Private Shared ReadOnly rxOrderBy As New Regex("^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)
  ''' <summary>
  ''' An '@' followed by one or more word characters and nothing else. The name can then be placed
  ''' inside square brackets as a column name without any character that could end the bracket.
  ''' </summary>
  Private Shared ReadOnly rxParamName As New Regex("^@\w+$")

  ''' <summary>
  ''' Returns the clause unchanged when it matches rxOrderBy. Nothing or any other text throws
  ''' ArgumentException. Every caller runs this inside its Try, so callers actually receive an
  ''' ApplicationException with the ArgumentException as its inner exception.
  ''' </summary>
  Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
    If strOrderBy Is Nothing OrElse Not rxOrderBy.IsMatch(strOrderBy) Then _
     Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
    Return strOrderBy
  End Function

#Region " Methods - Data Retrieval - GetDataRow "

#Region " Using intProductGroupID "

  ''' <summary>
  ''' Returns the matching row for one product group ID, or Nothing when there is none.
  ''' </summary>
  Friend Shared Function GetDataRow( _
    ByVal scConnection As SqlConnection, _
    ByVal intProductGroupID As Integer _
    ) As clsRalbetoDbProductGroup.clsRalbetoDrProductGroup

    'Initialise the return value
    Dim clsRalbetoReturn As clsRalbetoDbProductGroup.clsRalbetoDrProductGroup = Nothing

    ' Any failure is rethrown as ApplicationException carrying the original as its inner
    ' exception. A ThreadAbortException is rethrown as it is, so the abort is not disguised as a
    ' data error.
    Try

      'Define SQL for data retrieval
      Const cstrSql As String = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup] " & _
       "WHERE [ProductGroupID] = @ProductGroupID"

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(cstrSql, scConnection)
        ' A fill running longer than 15 seconds ends in a timeout error, which the Catch below
        ' wraps like any other failure.
        cmdSql.CommandTimeout = 15
        ' AddWithValue infers the SQL type from the Integer, so the value is sent as int.
        cmdSql.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

        ' Fill opens the connection if it is closed and closes it again afterwards. A connection
        ' that is already open is left open.
        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new typed datatable to receive data
          Using dtReader As New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

            ' Execute command
            adpSql.Fill(dtReader)

            'Assign return data
            If dtReader.Rows.Count > 0 Then
              ' Relies on the typed table creating clsRalbetoDrProductGroup rows. When several rows
              ' match, only the first is returned.
              clsRalbetoReturn = DirectCast(dtReader.Rows(0), clsRalbetoDbProductGroup.clsRalbetoDrProductGroup)
            End If

          End Using
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataRow: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
    ' Nothing when no row has the given ID.
    Return clsRalbetoReturn
  End Function

#End Region

#End Region

#Region " Methods - Data Retrieval - GetDataTable "

#Region " No Parameters "

  ''' <summary>
  ''' Returns every row of ProductGroup. Without ORDER BY the row order is whatever the server
  ''' supplies.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection _
    ) As clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

    Try

      'Define SQL for data retrieval
      Const cstrSql As String = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup]"

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(cstrSql, scConnection)
        cmdSql.CommandTimeout = 15

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new typed datatable to receive data
          Dim dtReturn As New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

          ' Execute command
          adpSql.Fill(dtReturn)

          'Return datatable
          Return dtReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' As GetDataTable, but sorted by strOrderBy, which must pass SafeOrderBy. An invalid clause
  ''' fails before any query is sent.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection _
    ) As clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

    Try

      'Define SQL for data retrieval
      Dim strSql As String = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup] " & _
       "ORDER BY " & SafeOrderBy(strOrderBy)

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new typed datatable to receive data
          Dim dtReturn As New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

          ' Execute command
          adpSql.Fill(dtReturn)

          'Return datatable
          Return dtReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

#End Region

#Region " Where Clause "

  ''' <summary>
  ''' Filters by exact equality on each parameter's column. The given SqlParameter objects are added
  ''' to this command's collection, and one instance cannot be added to a second command's
  ''' collection, so pass new parameter objects on every call. Passing Nothing instead of an array
  ''' fails in the loop and is reported as ApplicationException.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

    Try

      ' One condition per parameter, in the order the parameters were given.
      Dim alsWhere As New List(Of String)
      Dim strSql As String

      'Define SQL for data retrieval
      strSql = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup]"

      'Add where clauses
      For Each sp As SqlParameter In aspParams
        ' rxParamName would also reject a name without '@'. This earlier check only gives that
        ' case its own message.
        If Not sp.ParameterName.StartsWith("@") Then _
         Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If Not rxParamName.IsMatch(sp.ParameterName) Then _
         Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
        ' The column name is the parameter name without its '@', so "@ProductGroupActive" becomes
        ' "[ProductGroupActive] = @ProductGroupActive". Each parameter name must therefore match a
        ' column of ProductGroup exactly.
        alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
      Next
      ' With no parameters no WHERE is added and every row is returned. Several parameters are
      ' joined with AND, so a row must satisfy all of them.
      If alsWhere.Count > 0 Then
        strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
      End If

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15

        'Add parameters
        cmdSql.Parameters.AddRange(aspParams)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new typed datatable to receive data
          Dim dtReturn As New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

          ' Execute command
          adpSql.Fill(dtReturn)

          'Return datatable
          Return dtReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Same filter as the GetDataTable overload with parameters. ORDER BY is appended after the WHERE
  ''' clause, as SQL requires.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

    Try

      Dim alsWhere As New List(Of String)
      Dim strSql As String

      'Define SQL for data retrieval
      strSql = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup]"

      'Add where clauses
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
         Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If Not rxParamName.IsMatch(sp.ParameterName) Then _
         Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
        alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
      Next
      If alsWhere.Count > 0 Then
        strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
      End If

      'Add ORDER BY
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)


      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15

        'Add parameters
        cmdSql.Parameters.AddRange(aspParams)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new typed datatable to receive data
          Dim dtReturn As New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

          ' Execute command
          adpSql.Fill(dtReturn)

          'Return datatable
          Return dtReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' As GetDataTable with parameters, but string values are matched with LIKE instead of '='.
  ''' </summary>
  Friend Shared Function GetDataTableLike( _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

    Try

      Dim alsWhere As New List(Of String)
      Dim strSql As String

      'Define SQL for data retrieval
      strSql = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup]"

      'Add where clauses
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
         Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If Not rxParamName.IsMatch(sp.ParameterName) Then _
         Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
        ' Only a value whose runtime type is String gets LIKE, so % and _ in it act as wildcards.
        ' A value of "Bolt%" matches descriptions starting with "Bolt". Numbers, booleans, DBNull
        ' and Nothing are compared with '='.
        If TypeOf sp.Value Is String Then
          ' If it's a string column then use a LIKE clause
          alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
        Else
          alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
        End If
      Next
      If alsWhere.Count > 0 Then
        strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
      End If

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15

        'Add parameters
        cmdSql.Parameters.AddRange(aspParams)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new typed datatable to receive data
          Dim dtReturn As New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

          ' Execute command
          adpSql.Fill(dtReturn)

          'Return datatable
          Return dtReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' GetDataTableLike with ORDER BY appended after the WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

    Try

      Dim alsWhere As New List(Of String)
      Dim strSql As String

      'Define SQL for data retrieval
      strSql = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup]"

      'Add where clauses
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
         Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If Not rxParamName.IsMatch(sp.ParameterName) Then _
         Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
        If TypeOf sp.Value Is String Then
          ' If it's a string column then use a LIKE clause
          alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
        Else
          alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
        End If
      Next
      If alsWhere.Count > 0 Then
        strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
      End If

      'Add ORDER BY
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)


      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15

        'Add parameters
        cmdSql.Parameters.AddRange(aspParams)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new typed datatable to receive data
          Dim dtReturn As New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

          ' Execute command
          adpSql.Fill(dtReturn)

          'Return datatable
          Return dtReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

#End Region

#Region " Using intProductGroupID "

  ''' <summary>
  ''' Same query as GetDataRow but returns the whole typed table, which is empty when the ID is not
  ''' found.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection, _
    ByVal intProductGroupID As Integer _
    ) As clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

    Try

      'Define SQL for data retrieval
      Const cstrSql As String = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup] " & _
       "WHERE [ProductGroupID] = @ProductGroupID"

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(cstrSql, scConnection)
        cmdSql.CommandTimeout = 15
        cmdSql.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new typed datatable to receive data
          Dim dtReturn As New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

          ' Execute command
          adpSql.Fill(dtReturn)

          'Return datatable
          Return dtReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Filters by the ID, then sorts by strOrderBy after it passes SafeOrderBy.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal intProductGroupID As Integer _
    ) As clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

    Try

      'Define SQL for data retrieval
      Dim strSql As String = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup] " & _
       "WHERE [ProductGroupID] = @ProductGroupID " & _
       "ORDER BY " & SafeOrderBy(strOrderBy)

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15
        cmdSql.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new typed datatable to receive data
          Dim dtReturn As New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup

          ' Execute command
          adpSql.Fill(dtReturn)

          'Return datatable
          Return dtReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

#End Region

#End Region

#Region " Methods - Data Retrieval - GetDataSet "

#Region " No Parameters "

  ''' <summary>
  ''' Dataset counterpart of GetDataTable: every row, in server order.
  ''' </summary>
  Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection _
  ) As clsRalbetoDsProductGroup

    Try

      'Define SQL for data retrieval
      Const cstrSql As String = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup]"

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(cstrSql, scConnection)
        cmdSql.CommandTimeout = 15

        ' Fill puts the rows into the dataset table named "ProductGroup", creating a new untyped
        ' table of that name if the dataset does not already define one.
        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new Dataset to receive data
          Dim dsReturn As New clsRalbetoDsProductGroup

          ' Execute command - naming the table within the dataset
          adpSql.Fill(dsReturn, "ProductGroup")

          'Return dataset
          Return dsReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Dataset counterpart of GetDataTableSort. An invalid strOrderBy fails before any query is sent.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection _
  ) As clsRalbetoDsProductGroup

    Try

      'Define SQL for data retrieval
      Dim strSql As String = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup] " & _
       "ORDER BY " & SafeOrderBy(strOrderBy)

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new Dataset to receive data
          Dim dsReturn As New clsRalbetoDsProductGroup

          ' Execute command - naming the table within the dataset
          adpSql.Fill(dsReturn, "ProductGroup")

          'Return dataset
          Return dsReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

#End Region

#Region " Where Clause "

  ''' <summary>
  ''' Dataset counterpart of the filtered GetDataTable, with the same rules for parameter names and
  ''' the same one-command-per-parameter-object limit.
  ''' </summary>
  Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
  ) As clsRalbetoDsProductGroup

    Try

      Dim alsWhere As New List(Of String)
      Dim strSql As String

      'Define SQL for data retrieval
      strSql = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup]"

      'Add where clauses
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
         Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If Not rxParamName.IsMatch(sp.ParameterName) Then _
         Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
        alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
      Next
      If alsWhere.Count > 0 Then
        strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
      End If

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15

        'Add parameters
        cmdSql.Parameters.AddRange(aspParams)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new Dataset to receive data
          Dim dsReturn As New clsRalbetoDsProductGroup

          ' Execute command - naming the table within the dataset
          adpSql.Fill(dsReturn, "ProductGroup")

          'Return dataset
          Return dsReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Filtered dataset with ORDER BY appended after the WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
  ) As clsRalbetoDsProductGroup

    Try

      Dim alsWhere As New List(Of String)
      Dim strSql As String

      'Define SQL for data retrieval
      strSql = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup]"

      'Add where clauses
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
         Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If Not rxParamName.IsMatch(sp.ParameterName) Then _
         Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
        alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
      Next
      If alsWhere.Count > 0 Then
        strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
      End If

      'Add ORDER BY
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)


      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15

        'Add parameters
        cmdSql.Parameters.AddRange(aspParams)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new Dataset to receive data
          Dim dsReturn As New clsRalbetoDsProductGroup

          ' Execute command - naming the table within the dataset
          adpSql.Fill(dsReturn, "ProductGroup")

          'Return dataset
          Return dsReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Dataset counterpart of GetDataTableLike. String values use LIKE and all other values use '='.
  ''' </summary>
  Friend Shared Function GetDataSetLike( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
  ) As clsRalbetoDsProductGroup

    Try

      Dim alsWhere As New List(Of String)
      Dim strSql As String

      'Define SQL for data retrieval
      strSql = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup]"

      'Add where clauses
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
         Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If Not rxParamName.IsMatch(sp.ParameterName) Then _
         Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
        If TypeOf sp.Value Is String Then
          ' If it's a string column then use a LIKE clause
          alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
        Else
          alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
        End If
      Next
      If alsWhere.Count > 0 Then
        strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
      End If

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15

        'Add parameters
        cmdSql.Parameters.AddRange(aspParams)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new Dataset to receive data
          Dim dsReturn As New clsRalbetoDsProductGroup

          ' Execute command - naming the table within the dataset
          adpSql.Fill(dsReturn, "ProductGroup")

          'Return dataset
          Return dsReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' GetDataSetLike with ORDER BY appended after the WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
  ) As clsRalbetoDsProductGroup

    Try

      Dim alsWhere As New List(Of String)
      Dim strSql As String

      'Define SQL for data retrieval
      strSql = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup]"

      'Add where clauses
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
         Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If Not rxParamName.IsMatch(sp.ParameterName) Then _
         Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
        If TypeOf sp.Value Is String Then
          ' If it's a string column then use a LIKE clause
          alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
        Else
          alsWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
        End If
      Next
      If alsWhere.Count > 0 Then
        strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
      End If

      'Add ORDER BY
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)


      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15

        'Add parameters
        cmdSql.Parameters.AddRange(aspParams)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new Dataset to receive data
          Dim dsReturn As New clsRalbetoDsProductGroup

          ' Execute command - naming the table within the dataset
          adpSql.Fill(dsReturn, "ProductGroup")

          'Return dataset
          Return dsReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

#End Region

#Region " Using intProductGroupID "

  ''' <summary>
  ''' Dataset holding the row for the given ID. Its table is empty when the ID is not found.
  ''' </summary>
  Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection, _
     ByVal intProductGroupID As Integer _
  ) As clsRalbetoDsProductGroup

    Try

      'Define SQL for data retrieval
      Const cstrSql As String = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup] " & _
       "WHERE [ProductGroupID] = @ProductGroupID"

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(cstrSql, scConnection)
        cmdSql.CommandTimeout = 15
        cmdSql.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new Dataset to receive data
          Dim dsReturn As New clsRalbetoDsProductGroup

          ' Execute command - naming the table within the dataset
          adpSql.Fill(dsReturn, "ProductGroup")

          'Return dataset
          Return dsReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Dataset for the given ID, sorted by strOrderBy after it passes SafeOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal intProductGroupID As Integer _
  ) As clsRalbetoDsProductGroup

    Try

      'Define SQL for data retrieval
      Dim strSql As String = _
       "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
       "FROM [ProductGroup] " & _
       "WHERE [ProductGroupID] = @ProductGroupID " & _
       "ORDER BY " & SafeOrderBy(strOrderBy)

      'Setup connection and command objects for retrieving data
      Using cmdSql As New SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 15
        cmdSql.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

        Using adpSql As New SqlDataAdapter(cmdSql)

          'Create new Dataset to receive data
          Dim dsReturn As New clsRalbetoDsProductGroup

          ' Execute command - naming the table within the dataset
          adpSql.Fill(dsReturn, "ProductGroup")

          'Return dataset
          Return dsReturn

        End Using
      End Using

    Catch tae As Threading.ThreadAbortException

      'Propogate thread abort messages
      Throw

    Catch ex As Exception

      'Create new Exception to pass back
      Throw New ApplicationException( _
       "clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & _
       ex.Message, ex)

    End Try
  End Function

#End Region

#End Region

End Class
