' Reads, deletes and filters rows of the PosMarkdownBarcodes table (ID, Barcode, Amount, Enabled),
' and defines its typed DataTable. The Param functions build SqlParameters named after columns
' with a leading @. The Fill, Delete and Lookup methods turn each parameter's name back into a
' column filter, so a caller builds a query by passing Param results. Fill methods load rows from
' SQL Server into a DataSet, and Lookup methods filter rows already held in a
' clsDtPosMarkdownBarcodes in memory. Delete methods either open their own connection or run on
' the caller's connection and optional transaction, and all methods wrap failures in an
' ApplicationException except ThreadAbortException.
Option Explicit On
Option Infer Off
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosMarkdownBarcodes

#Region " Stored procedure-like functions "

  ''' <summary>
  ''' Loads the rows that match all given parameters, each tested for equality and joined with AND,
  ''' ordered by the term OrderByTerm builds from strOrderBy. With no parameters every row is
  ''' loaded; it runs on the caller's connection and transaction.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim asWhereClauseFilters As New List(Of String)

      'Build SELECT Statement
      strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled]" & _
               " FROM [PosMarkdownBarcodes]"

      'Build WHERE Clause based on provided Parameters
      For Each spParam As SqlParameter In aspParams
        ' Parameter names double as column names, so a name without the leading @ is rejected
        ' before any SQL is built.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim removes the @ to give the bracketed column, and the parameter name itself stays as
        ' the placeholder; for example, ParamAmount(5) yields "[Amount] = @Amount". Only names
        ' reach the SQL text, while values travel as bound parameters.
        asWhereClauseFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next spParam
      If asWhereClauseFilters.Count > 0 Then
        ' For example, ParamBarcode plus ParamEnabled gives " WHERE [Barcode] = @Barcode AND
        ' [Enabled] = @Enabled".
        strSQL &= " WHERE " & Strings.Join(asWhereClauseFilters.ToArray, " AND ")
      End If

      'Add ORDER BY FieldNames & Aliases (if any)
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Fill DataSet
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scmdCommand.CommandTimeout = 30
        ' The same parameter objects that produced the WHERE text are bound here, so placeholders
        ' and parameters always line up. A SqlParameter can belong to only one command's
        ' collection at a time, so callers need fresh parameters for each call.
        scmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scmdCommand)
          ' Fill opens the connection if it is closed and closes it afterwards; when a transaction
          ' is passed, the connection must already be open and own it. Rows go into the DataSet
          ' table named PosMarkdownBarcodes, which is created if absent, and rows already there
          ' are kept.
          sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that thread aborts are not wrapped by the handler below.
      Throw
    Catch exp As Exception
      ' Wraps any other failure and keeps the original as InnerException for diagnosis.
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: " & _
                                     "Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Sub
  ''' <summary>
  ''' Works like FillSort without ordering, except that string-valued parameters are matched with
  ''' LIKE, so the wildcards come from the value itself. LikeParamBarcode supplies such wildcards,
  ''' and non-string values still use equality.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim asWhereClauseFilters As New List(Of String)

      'Build SELECT Statement
      strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled]" & _
               " FROM [PosMarkdownBarcodes]"

      'Build WHERE Clause based on provided Parameters
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice follows the runtime type of Value, not SqlDbType, so a plain ParamBarcode
        ' also lands in a LIKE test and matches the text as given.
        If TypeOf spParam.Value Is String Then
          ' For example, LikeParamBarcode("123") gives "[Barcode] LIKE @Barcode" with a bound
          ' value wrapped in % signs.
          asWhereClauseFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          asWhereClauseFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      If asWhereClauseFilters.Count > 0 Then
        strSQL &= " WHERE " & Strings.Join(asWhereClauseFilters.ToArray, " AND ")
      End If

      'Fill DataSet
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scmdCommand.CommandTimeout = 30
        scmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scmdCommand)
          sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: " & _
                                     "Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Sub
  ''' <summary>
  ''' Combines FillLike's LIKE matching for strings with FillSort's ORDER BY built by OrderByTerm.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim asWhereClauseFilters As New List(Of String)

      'Build SELECT Statement
      strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled]" & _
               " FROM [PosMarkdownBarcodes]"

      'Build WHERE Clause based on provided Parameters
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          asWhereClauseFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          asWhereClauseFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      If asWhereClauseFilters.Count > 0 Then
        strSQL &= " WHERE " & Strings.Join(asWhereClauseFilters.ToArray, " AND ")
      End If

      'Add ORDER BY FieldNames & Aliases (if any)
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Fill DataSet
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scmdCommand.CommandTimeout = 30
        scmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scmdCommand)
          sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: " & _
                                     "Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Sub
  ''' <summary>
  ''' Loads the single row with the given ID, or nothing if it is absent, under the same connection
  ''' and transaction rules as the other Fill methods.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intID As Integer)
    Try
      Dim strSQL As String

      'Build SELECT Statement
      strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled]" & _
               " FROM [PosMarkdownBarcodes]" & _
               " WHERE [ID] = @ID"

      'Fill DataSet
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scmdCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Integer argument.
        scmdCommand.Parameters.AddWithValue("@ID", intID)
        Using sdaAdapter As New SqlDataAdapter(scmdCommand)
          sdaAdapter.Fill(dsDataSet, "PosMarkdownBarcodes")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: " & _
                                     "Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by ID on a connection of its own from modGlobals.Connection.PcsConnectionString, so
  ''' the delete takes effect at once and cannot join a caller's transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal intID As Integer)
    Try
      Dim strSQL As String

      'Build DELETE Statement
      strSQL = "DELETE FROM [PosMarkdownBarcodes]" & _
               " WHERE [ID] = @ID"

      'Delete data in table
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scmdCommand As New SqlCommand(strSQL, scConnection)
          scmdCommand.CommandTimeout = 30
          scmdCommand.Parameters.AddWithValue("@ID", intID)
          ' The affected-row count is discarded, so deleting an ID that does not exist completes
          ' without error.
          scmdCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Delete: " & _
                                     "Error deleting data from table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Sub
  ''' <summary>
  ''' Deletes every row matching all parameters as equality tests, on a connection of its own. With
  ''' no parameters no WHERE clause is added, so the statement removes every row in the table.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim asWhereClauseFilters As New List(Of String)

      'Build DELETE Statement
      strSQL = "DELETE FROM [PosMarkdownBarcodes]"

      'Build WHERE Clause based on provided Parameters
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        ' The connection opens before the parameter names are checked; a bad name throws inside
        ' the Using, so the connection is still disposed.
        scConnection.Open()
        For Each spParam As SqlParameter In aspParams
          If Not spParam.ParameterName.StartsWith("@") Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          End If
          asWhereClauseFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next spParam
        If asWhereClauseFilters.Count > 0 Then
          strSQL &= " WHERE " & Strings.Join(asWhereClauseFilters.ToArray, " AND ")
        End If

        'Delete data from table
        Using scmdCommand As New SqlCommand(strSQL, scConnection)
          scmdCommand.CommandTimeout = 30
          scmdCommand.Parameters.AddRange(aspParams)
          scmdCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Delete: " & _
                                     "Error deleting data from table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by ID on a connection the caller owns and must already have opened. No transaction is
  ''' set on the command, so that connection must not have a pending transaction, or ADO.NET rejects
  ''' the command.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intID As Integer)
    Try
      Dim strSQL As String

      'Build DELETE Statement
      strSQL = "DELETE FROM [PosMarkdownBarcodes]" & _
               " WHERE [ID] = @ID"

      'Delete data in table
      Using scmdCommand As New SqlCommand(strSQL, scConnection)
        scmdCommand.CommandTimeout = 30
        scmdCommand.Parameters.AddWithValue("@ID", intID)
        scmdCommand.ExecuteNonQuery()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Delete: " & _
                                     "Error deleting data from table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Sub
  ''' <summary>
  ''' Parameter-filtered delete on the caller's open connection; as in the other overloads, passing
  ''' no parameters removes all rows.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim asWhereClauseFilters As New List(Of String)

      'Build DELETE Statement
      strSQL = "DELETE FROM [PosMarkdownBarcodes]"

      'Build WHERE Clause based on provided Parameters
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        asWhereClauseFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next spParam
      If asWhereClauseFilters.Count > 0 Then
        strSQL &= " WHERE " & Strings.Join(asWhereClauseFilters.ToArray, " AND ")
      End If

      'Delete data from table
      Using scmdCommand As New SqlCommand(strSQL, scConnection)
        scmdCommand.CommandTimeout = 30
        scmdCommand.Parameters.AddRange(aspParams)
        scmdCommand.ExecuteNonQuery()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Delete: " & _
                                     "Error deleting data from table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by ID inside the caller's transaction, so the delete is undone if that transaction
  ''' rolls back.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intID As Integer)
    Try
      Dim strSQL As String

      'Build DELETE Statement
      strSQL = "DELETE FROM [PosMarkdownBarcodes]" & _
               " WHERE [ID] = @ID"

      'Delete data in table
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scmdCommand.CommandTimeout = 30
        scmdCommand.Parameters.AddWithValue("@ID", intID)
        scmdCommand.ExecuteNonQuery()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Delete: " & _
                                     "Error deleting data from table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Sub
  ''' <summary>
  ''' Parameter-filtered delete inside the caller's transaction, which lets several deletes commit
  ''' or roll back together; no parameters means all rows.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim asWhereClauseFilters As New List(Of String)

      'Build DELETE Statement
      strSQL = "DELETE FROM [PosMarkdownBarcodes]"

      'Build WHERE Clause based on provided Parameters
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        asWhereClauseFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next spParam
      If asWhereClauseFilters.Count > 0 Then
        strSQL &= " WHERE " & Strings.Join(asWhereClauseFilters.ToArray, " AND ")
      End If

      'Delete data from table
      Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scmdCommand.CommandTimeout = 30
        scmdCommand.Parameters.AddRange(aspParams)
        scmdCommand.ExecuteNonQuery()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Delete: " & _
                                     "Error deleting data from table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Sub

#End Region

#Region " LookupDataRowFromTable "

  ''' <summary>
  ''' Filters rows already in dtTable with DataTable.Select and returns the first match, or Nothing
  ''' when none match. Each parameter becomes an equality term in a DataColumn expression instead of
  ''' SQL, so values are written into the filter text as literals, formatted by type.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosMarkdownBarcodes, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosMarkdownBarcodes
    Dim dtRows() As clsDrPosMarkdownBarcodes
    Dim asSelectClauseFilters As New List(Of String)

    Try
      'Build WHERE Clause based on provided Parameters
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String is tested first, so a numeric-looking string such as "0123" is compared as quoted
        ' text and not as a number.
        If TypeOf spParam.Value Is String Then
          ' Substring(1) drops the @, and single quotes are doubled so a value like ab'c becomes
          ' 'ab''c' and stays one literal.
          asSelectClauseFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' Converts to "True" or "False", which the expression syntax accepts as Boolean
          ' literals.
          asSelectClauseFilters.Add(spParam.ParameterName.Substring(1) & " = " & CType(CType(spParam.Value, Boolean), String))
        ElseIf TypeOf spParam.Value Is DateTime Then
          ' DataColumn expressions take dates between # signs; the invariant format keeps month
          ' before day whatever the machine's culture is.
          asSelectClauseFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' The invariant culture keeps a dot as the decimal separator, so ParamAmount(2.5D) gives
          ' "Amount = 2.5" even where the local separator is a comma.
          asSelectClauseFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          ' Guids are compared as quoted strings.
          asSelectClauseFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          ' Any other value type, DBNull included, has no literal form here and is rejected.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next spParam

      ' Terms are joined with AND; with no parameters the filter is empty, so Select returns all
      ' rows and the table's first row comes back.
      dtRows = CType(dtTable.Select(String.Join(" AND ", asSelectClauseFilters.ToArray)), clsDrPosMarkdownBarcodes())
      If dtRows Is Nothing OrElse dtRows.Length = 0 Then Return Nothing
      ' When several rows match, only the first in Select's order is returned.
      Return dtRows(0)

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.LookupDataRowFromTable: " & _
                                     "Error filtering data in table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Function

#End Region

#Region " LookupDataTableFromTable "

  ''' <summary>
  ''' Uses the same filter building as LookupDataRowFromTable, but copies every matching row into a
  ''' new clsDtPosMarkdownBarcodes. The result is therefore an empty table instead of Nothing when
  ''' nothing matches, and it is separate from dtTable.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosMarkdownBarcodes, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosMarkdownBarcodes
    Dim asSelectClauseFilters As New List(Of String)

    Try
      Dim dtTableToReturn As New clsDtPosMarkdownBarcodes()

      'Build WHERE Clause based on provided Parameters
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          asSelectClauseFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          asSelectClauseFilters.Add(spParam.ParameterName.Substring(1) & " = " & CType(CType(spParam.Value, Boolean), String))
        ElseIf TypeOf spParam.Value Is DateTime Then
          asSelectClauseFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          asSelectClauseFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          asSelectClauseFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next spParam

      Dim dtRows As clsDrPosMarkdownBarcodes() = CType(dtTable.Select(String.Join(" AND ", asSelectClauseFilters.ToArray)), clsDrPosMarkdownBarcodes())
      If dtRows IsNot Nothing Then
        For Each drRow As clsDrPosMarkdownBarcodes In dtRows
          ' ImportRow copies values and row state into the new table, leaving the source rows in
          ' dtTable untouched.
          dtTableToReturn.ImportRow(drRow)
        Next drRow
      End If

      Return dtTableToReturn

    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.LookupDataTableFromTable: " & _
                                     "Error filtering data in table ""PosMarkdownBarcodes"": " & _
                                     exp.Message, exp)
    End Try
  End Function

#End Region

#Region " Custom Stored procedure-like functions "

#End Region

#Region " Param_XXX Stored Procedure Parameter Functions"

  ''' <summary>
  ''' Each Param function fixes the parameter name to its column name with a leading @, which the
  ''' Fill, Delete and Lookup methods rely on to build their filters.
  ''' </summary>
  Friend Shared Function ParamID(ByVal intID As Integer) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@ID", _
                                      .SqlDbType = SqlDbType.Int, _
                                      .Value = intID}
  End Function
  Friend Shared Function ParamBarcode(ByVal strBarcode As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@Barcode", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = strBarcode}
  End Function
  ''' <summary>
  ''' Wraps the result of EscapeLikeWildcards in % on both sides, so under FillLike or FillLikeSort
  ''' it matches barcodes containing the text anywhere.
  ''' </summary>
  Friend Shared Function LikeParamBarcode(ByVal strBarcode As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@Barcode", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strBarcode) & "%"}
  End Function
  Friend Shared Function ParamAmount(ByVal decAmount As Decimal) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@Amount", _
                                      .SqlDbType = SqlDbType.Decimal, _
                                      .Value = decAmount}
  End Function
  Friend Shared Function ParamEnabled(ByVal blnEnabled As Boolean) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@Enabled", _
                                      .SqlDbType = SqlDbType.Bit, _
                                      .Value = blnEnabled}
  End Function

#End Region


  Partial Friend Class clsDtPosMarkdownBarcodes
    Inherits TypedTableBase(Of clsDrPosMarkdownBarcodes)

    ''' <summary>
    ''' These four fields hold the DataColumn objects handed out by the column accessors below.
    ''' </summary>
    Private m_dcID As DataColumn
    Private m_dcBarcode As DataColumn
    Private m_dcAmount As DataColumn
    Private m_dcEnabled As DataColumn

#Region " New "

    ''' <summary>
    ''' Creates an empty table named PosMarkdownBarcodes, the same name the Fill methods target, so
    ''' once it is added to a DataSet, Fill loads rows into this typed table.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      Me.TableName = "PosMarkdownBarcodes"            'Sets the table name
      ' BeginInit and EndInit bracket InitClass so the schema setup is applied as one
      ' initialization.
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub
    ''' <summary>
    ''' Copies table-level settings from an existing DataTable, which must belong to a DataSet
    ''' because its settings are compared with table.DataSet's.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New()
      Me.TableName = table.TableName                  'Sets the table name

      'CaseSensitive property
      If table.CaseSensitive <> table.DataSet.CaseSensitive Then
        Me.CaseSensitive = table.CaseSensitive
      End If

      'Locale property
      If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
        Me.Locale = table.Locale
      End If

      'Namespace property
      If table.Namespace <> table.DataSet.Namespace Then
        Me.Namespace = table.Namespace
      End If
      Me.Prefix = table.Prefix
      Me.MinimumCapacity = table.MinimumCapacity
    End Sub
    ''' <summary>
    ''' Used during deserialization: the base restores schema and data, then InitVars rebinds the
    ''' column fields.
    ''' </summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

#End Region

#Region " Validate "

#End Region

#Region " Column accessors "

    Public ReadOnly Property IDColumn() As DataColumn
      Get
        Return Me.m_dcID
      End Get
    End Property
    Public ReadOnly Property BarcodeColumn() As DataColumn
      Get
        Return Me.m_dcBarcode
      End Get
    End Property
    Public ReadOnly Property AmountColumn() As DataColumn
      Get
        Return Me.m_dcAmount
      End Get
    End Property
    Public ReadOnly Property EnabledColumn() As DataColumn
      Get
        Return Me.m_dcEnabled
      End Get
    End Property

    ''' <summary>
    ''' Returns the number of rows, the same as Rows.Count.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property
    ''' <summary>
    ''' Returns the row at index cast to the typed row; an index outside 0 to Count - 1 throws from
    ''' the Rows collection.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPosMarkdownBarcodes
      Get
        Return CType(Me.Rows(index), clsDrPosMarkdownBarcodes)
      End Get
    End Property

    ''' <summary>
    ''' Declared for row-change notifications, with the typed handler as its signature.
    ''' </summary>
    Public Event PosMarkdownBarcodesRowChanging As PosMarkdownBarcodesRowChangeEventHandler

#End Region

  End Class

End Class
