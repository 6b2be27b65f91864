' Deletes ProductBarcodes rows in SQL Server, filters rows already loaded in memory, builds the
' SqlParameter objects that both paths consume, and defines the typed DataTable that holds the
' rows. Each Delete comes in three connection styles: it opens and closes its own connection, it
' runs on a caller's already-open connection and leaves it open, or it also enlists in the
' caller's transaction. The any-field Delete and both Lookup functions treat each parameter name,
' minus its "@", as a column name, so the Param factories name parameters after their columns.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Imports PlantControlSystemManager.clsDbProductBarcodes

Partial Friend NotInheritable Class clsDbProductBarcodes

#Region " Delete Methods "

  ''' <summary>
  ''' Delete from table "ProductBarcodes" by a composite primary key.
  ''' </summary>
  Friend Shared Sub Delete(ByVal strfldProductCode As String _
  , ByVal lngfldProductAltBarcodes As Long _
  )

    ' Failures other than a thread abort are wrapped in an ApplicationException that prefixes the
    ' method name and keeps the original as InnerException.
    Try
      ' Create SQL statement.
      Dim strSqlStatement As String _
       = "DELETE FROM [ProductBarcodes]" _
       & " WHERE [fldProductCode] = @fldProductCode" _
       & " AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

      ' Create connection.
      Using scConnection As New SqlConnection( _
       Connection.PcsConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Create command.
        Using comCommand As New SqlCommand(strSqlStatement, scConnection)

          ' Thirty seconds; after that ExecuteNonQuery throws and the failure is wrapped by the
          ' catch below.
          comCommand.CommandTimeout = 30

          ' Add parameters.
          With comCommand.Parameters
            ' AddWithValue infers the SQL type from the .NET value, here a Unicode string; the
            ' Param factories below set VarChar explicitly instead.
            .AddWithValue("@fldProductCode", strfldProductCode)
            ' A Long is inferred as BigInt; together with the product code this pins down the one
            ' row of the composite key.
            .AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
          End With

          ' Execute DeleteCommand.
          comCommand.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch Ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so a thread abort reaches the runtime as itself rather than as the
      ' wrapping ApplicationException below.
      Throw

    Catch Ex As Exception
      ' The caller sees this ApplicationException whatever failed, including a connection that
      ' would not open.
      Throw New System.ApplicationException( _
       "clsDbProductBarcodes.Delete: Error deleting data from table ""ProductBarcodes"": " _
       & Ex.Message, Ex)

    End Try

  End Sub

  ''' <summary>
  ''' Delete from table "ProductBarcodes" by any field(s).
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

    ' Builds one equality test per parameter and joins them with AND, so every parameter must
    ' match for a row to be deleted.
    Try
      Dim strSqlStatement As String
      Dim spParam As SqlParameter

      ' List of all search items. Individual items will include the field name, the "=" character
      ' and the field value parameter. Example: [fldMyField] = @fldMyField.
      ' These list items will be used to build the WHERE portion of the DELETE statement.
      Dim strWhereParts As New List(Of String)

      ' With no parameters the statement keeps no WHERE clause and removes every row in the table.
      strSqlStatement = "DELETE FROM [ProductBarcodes]"

      ' Create connection.
      Using scConnection As New SqlConnection( _
       Connection.PcsConnectionString)

        ' Open connection.
        scConnection.Open()

        ' The parameter name supplies both the bracketed column name and the placeholder, so it
        ' must equal a real column name with "@" in front.
        For Each spParam In aspParams
          ' Rejected before any SQL is sent; the exception is then wrapped by the outer catch like
          ' any other failure.
          If Not spParam.ParameterName.StartsWith("@") Then
            Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          End If

          ' Trim strips "@" from both ends, so "@fldProductCode" yields "[fldProductCode] =
          ' @fldProductCode".
          strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next

        If strWhereParts.Count > 0 Then
          ' For two parameters the statement becomes "DELETE FROM [ProductBarcodes] WHERE
          ' [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] =
          ' @fldProductAltBarcodes".
          strSqlStatement &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
        End If

        ' Create command.
        Using comCommand As New SqlCommand(strSqlStatement, scConnection)

          ' The same parameter objects are added to the command as given; a SqlParameter can sit
          ' in only one command's collection at a time.
          comCommand.CommandTimeout = 30

          ' Add parameters.
          comCommand.Parameters.AddRange(aspParams)

          ' Execute DeleteCommand.
          comCommand.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New System.ApplicationException( _
       "clsDbProductBarcodes.Delete: Error deleting data from table ""ProductBarcodes"": " _
       & Ex.Message, Ex)

    End Try

  End Sub

  ''' <summary>
  ''' Delete from table "ProductBarcodes" by a composite primary key.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
  , ByVal strfldProductCode As String _
  , ByVal lngfldProductAltBarcodes As Long _
  )

    ' The caller owns the connection: it must already be open, and it is neither opened nor closed
    ' here.
    Try
      ' Create SQL statement.
      Dim strSqlStatement As String _
       = "DELETE FROM [ProductBarcodes]" _
       & " WHERE [fldProductCode] = @fldProductCode" _
       & " AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

      ' Create command.
      Using comCommand As New SqlCommand(strSqlStatement, scConnection)

        ' Thirty seconds, the same limit as the self-connecting overload.
        comCommand.CommandTimeout = 30

        ' Add parameters.
        With comCommand.Parameters
          ' The placeholders match the fixed statement above; renaming one without the other makes
          ' the command fail.
          .AddWithValue("@fldProductCode", strfldProductCode)
          .AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
        End With

        ' Execute DeleteCommand.
        comCommand.ExecuteNonQuery()

      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New System.ApplicationException( _
       "clsDbProductBarcodes.Delete: Error deleting data from table ""ProductBarcodes"": " _
       & Ex.Message, Ex)

    End Try

  End Sub

  ''' <summary>
  ''' Delete from table "ProductBarcodes" by any field(s).
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
  , ByVal ParamArray aspParams() As SqlParameter)

    Try
      Dim strSqlStatement As String
      Dim spParam As SqlParameter

      ' List of all search items. Individual items will include the field name, the "=" character
      ' and the field value parameter. Example: [fldMyField] = @fldMyField.
      ' These list items will be used to build the WHERE portion of the DELETE statement.
      Dim strWhereParts As New List(Of String)

      strSqlStatement = "DELETE FROM [ProductBarcodes]"

      ' Same WHERE building as the self-connecting overload; here only the command is disposed,
      ' never the caller's connection.
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If strWhereParts.Count > 0 Then
        ' An empty parameter list again leaves no WHERE clause, so every row is removed over the
        ' caller's connection.
        strSqlStatement &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
      End If

      ' Create command.
      Using comCommand As New SqlCommand(strSqlStatement, scConnection)

        comCommand.CommandTimeout = 30

        ' Add parameters.
        comCommand.Parameters.AddRange(aspParams)

        ' Execute DeleteCommand.
        comCommand.ExecuteNonQuery()

      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New System.ApplicationException( _
       "clsDbProductBarcodes.Delete: Error deleting data from table ""ProductBarcodes"": " _
       & Ex.Message, Ex)

    End Try

  End Sub

  ''' <summary>
  ''' Delete from table "ProductBarcodes" by a composite primary key.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
  , ByVal stTransaction As SqlTransaction _
  , ByVal strfldProductCode As String _
  , ByVal lngfldProductAltBarcodes As Long _
  )

    ' The transaction must belong to the given connection; SqlClient refuses to run a command on a
    ' connection with a pending transaction unless the command carries it.
    Try
      ' Create SQL statement.
      Dim strSqlStatement As String _
       = "DELETE FROM [ProductBarcodes]" _
       & " WHERE [fldProductCode] = @fldProductCode" _
       & " AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

      ' Create command.
      Using comCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)

        ' A timeout throws here, and the caller's transaction stays for the caller to roll back or
        ' commit.
        comCommand.CommandTimeout = 30

        ' Add parameters.
        With comCommand.Parameters
          .AddWithValue("@fldProductCode", strfldProductCode)
          .AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
        End With

        ' Execute DeleteCommand.
        comCommand.ExecuteNonQuery()

      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New System.ApplicationException( _
       "clsDbProductBarcodes.Delete: Error deleting data from table ""ProductBarcodes"": " _
       & Ex.Message, Ex)

    End Try

  End Sub

  ''' <summary>
  ''' Delete from table "ProductBarcodes" by any field(s).
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
  , ByVal stTransaction As SqlTransaction _
  , ByVal ParamArray aspParams() As SqlParameter)

    ' Combines the any-field WHERE building with transaction enlistment; commit and rollback stay
    ' with the caller.
    Try
      Dim strSqlStatement As String
      Dim spParam As SqlParameter

      ' List of all search items. Individual items will include the field name, the "=" character
      ' and the field value parameter. Example: [fldMyField] = @fldMyField.
      ' These list items will be used to build the WHERE portion of the DELETE statement.
      Dim strWhereParts As New List(Of String)

      strSqlStatement = "DELETE FROM [ProductBarcodes]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If strWhereParts.Count > 0 Then
        ' Each condition is an equality, so a LIKE parameter from the factories below is compared
        ' literally, "%" signs included.
        strSqlStatement &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
      End If

      ' Create command.
      Using comCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)

        comCommand.CommandTimeout = 30

        ' Add parameters.
        comCommand.Parameters.AddRange(aspParams)

        ' Execute DeleteCommand.
        comCommand.ExecuteNonQuery()

      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New System.ApplicationException( _
       "clsDbProductBarcodes.Delete: Error deleting data from table ""ProductBarcodes"": " _
       & Ex.Message, Ex)

    End Try

  End Sub

#End Region

#Region " Lookup Methods "

  ''' <summary>
  ''' Find the first data row in table using all passed in parameters
  ''' </summary>
  ''' <returns>A row, or Nothing if record not found</returns>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProductBarcodes, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductBarcodes

    ' Works only on rows already in the given table and sends nothing to the database; parameters
    ' become a DataTable.Select filter expression.
    Dim lststrFilter As New List(Of String)

    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The order of the type tests matters: VB's IsNumeric also accepts Booleans, so Boolean
        ' must be tested before the numeric branch.
        If TypeOf spParam.Value Is String Then
          ' Single quotes are doubled for the expression syntax, so "O'Brien" becomes
          ' "fldProductCode = 'O''Brien'".
          lststrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' Concatenating the Boolean produces "True" or "False", literals the DataTable
          ' expression syntax understands.
          lststrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
        ElseIf TypeOf spParam.Value Is Date Then
          ' Dates go between # signs in invariant month/day/year order with seven fraction digits,
          ' so the match ignores the machine's culture.
          lststrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                         spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' Invariant formatting keeps a "." decimal separator, so barcode 5012345678900 becomes
          ' "fldProductAltBarcodes = 5012345678900".
          lststrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                         spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is System.Guid Then
          ' A Guid is compared as its quoted string form.
          lststrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          ' Any other value type stops the lookup; a DBNull value, such as the one
          ' ParamfldProductAltSupplierCode makes from Nothing, ends up here.
          Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      ' With no parameters the filter is empty and Select returns all rows; the array cast relies
      ' on the table's rows being clsDrProductBarcodes.
      Dim adrArr() As clsDrProductBarcodes = CType(dtTable.Select(String.Join(" AND ", lststrFilter.ToArray)), clsDrProductBarcodes())
      If adrArr Is Nothing OrElse adrArr.Length = 0 Then Return Nothing
      ' Only the first match in Select's order is returned, even when several rows match.
      Return adrArr(0)
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsDbProductBarcodes.LookupDataRowFromTable: Error filtering data in table ""ProductBarcodes"": " _
                  & Ex.Message, Ex)
    End Try
  End Function

  ''' <summary>
  ''' Create a new data table using all passed in parameters
  ''' </summary>
  ''' <param name="dtTable">Table to filter from</param>
  ''' <param name="aspParams">Filter parameters</param>
  ''' <returns>New data table of filtered rows</returns>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProductBarcodes, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductBarcodes

    ' Builds the same filter as LookupDataRowFromTable but copies every matching row into a new,
    ' separate table.
    Dim lststrFilter As New List(Of String)
    Dim dtNew As clsDtProductBarcodes

    Try
      ' Created with the parameterless constructor, so the copy gets the standard ProductBarcodes
      ' schema.
      dtNew = New clsDtProductBarcodes
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Same type ordering and escaping rules as in LookupDataRowFromTable.
        If TypeOf spParam.Value Is String Then
          lststrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          lststrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
        ElseIf TypeOf spParam.Value Is Date Then
          lststrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                         spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          lststrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                         spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is System.Guid Then
          lststrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      ' No parameters means an empty filter, so every row of the source table is copied.
      Dim adrArr() As clsDrProductBarcodes = CType(dtTable.Select(String.Join(" AND ", lststrFilter.ToArray)), clsDrProductBarcodes())
      If adrArr IsNot Nothing Then
        For Each drRow As clsDrProductBarcodes In adrArr
          ' ImportRow copies values and row state, so later edits to the new table leave the
          ' source rows as they were.
          dtNew.ImportRow(drRow)
        Next
      End If
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsDbProductBarcodes.LookupDataTableFromTable: Error filtering data in table ""ProductBarcodes"": " _
                  & Ex.Message, Ex)
    End Try
    ' A failure throws instead, so the caller never receives a partly filled table.
    Return dtNew
  End Function

#End Region

#Region " SQL Parameter Methods "

  ''' <summary>
  ''' Create string parameter for field [fldProductCode]
  ''' </summary>
  Friend Shared Function ParamfldProductCode( _
  ByVal strfldProductCode As String) As SqlParameter

    ' The name matches the column, so this parameter works with both the key-based and the
    ' any-field methods.
    Return New SqlParameter() With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductCode}

  End Function

  ''' <summary>
  ''' Makes a parameter to be used with LIKE in a select statement for field [fldProductCode]
  ''' </summary>
  Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter

    ' The value is wrapped in "%" on both sides after EscapeLikeWildcards, so under LIKE it
    ' matches the text anywhere in the column.
    Return New SqlParameter() With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"}

  End Function

  ''' <summary>
  ''' Create 64-bit integer parameter for field [fldProductAltBarcodes]
  ''' </summary>
  Friend Shared Function ParamfldProductAltBarcodes( _
  ByVal lngfldProductAltBarcodes As Long) As SqlParameter

    ' BigInt matches the Long passed to the key-based Delete overloads.
    Return New SqlParameter() With {.ParameterName = "@fldProductAltBarcodes", .SqlDbType = SqlDbType.BigInt, .Value = lngfldProductAltBarcodes}

  End Function

  ''' <summary>
  ''' Create string parameter for field [fldProductAltSupplier]
  ''' </summary>
  Friend Shared Function ParamfldProductAltSupplier( _
  ByVal strfldProductAltSupplier As String) As SqlParameter

    Return New SqlParameter() With {.ParameterName = "@fldProductAltSupplier", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductAltSupplier}

  End Function

  ''' <summary>
  ''' Makes a parameter to be used with LIKE in a select statement for field [fldProductAltSupplier]
  ''' </summary>
  Friend Shared Function LikeParamfldProductAltSupplier(ByVal strfldProductAltSupplier As String) As SqlParameter

    ' Same "%"-wrapping as the product code LIKE parameter, for the supplier column.
    Return New SqlParameter() With {.ParameterName = "@fldProductAltSupplier", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductAltSupplier) & "%"}

  End Function

  ''' <summary>
  ''' Create string parameter for field [fldProductAltSupplierCode]
  ''' </summary>
  Friend Shared Function ParamfldProductAltSupplierCode( _
      ByVal strfldProductAltSupplierCode As String) As SqlParameter

    ' Unlike the other factories, this one maps Nothing to DBNull.Value and declares NVarChar.
    Dim spParam As New SqlParameter
    With spParam
      .ParameterName = "@fldProductAltSupplierCode"
      .SqlDbType = SqlDbType.NVarChar
      If strfldProductAltSupplierCode Is Nothing Then
        ' A DBNull value can be sent to SQL, but the Lookup functions reject it as an unsupported
        ' type.
        .Value = DBNull.Value
      Else
        .Value = strfldProductAltSupplierCode
      End If
    End With
    Return spParam

  End Function

  ''' <summary>
  ''' Makes a parameter to be used with LIKE in a select statement for field [fldProductAltSupplierCode]
  ''' </summary>
  Friend Shared Function LikeParamfldProductAltSupplierCode( _
  ByVal strfldProductAltSupplierCode As String) As SqlParameter

    ' Nothing has no Nothing-to-DBNull mapping here; the value is concatenated between the "%"
    ' signs.
    Return New SqlParameter() With {.ParameterName = "@fldProductAltSupplierCode", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strfldProductAltSupplierCode) & "%"}

  End Function

#End Region

#Region " DataTable Class Declaration "

  Partial Friend Class clsDtProductBarcodes
    Inherits TypedTableBase(Of clsDrProductBarcodes)

#Region " Private Fields "

    ''' <summary>
    ''' These column references are filled by InitVars and stay Nothing until it runs.
    ''' </summary>
    Private m_dcfldProductCode As DataColumn
    Private m_dcfldProductAltBarcodes As DataColumn
    Private m_dcfldProductAltSupplier As DataColumn
    Private m_dcfldProductAltSupplierCode As DataColumn

#End Region

#Region " Constructors "

    ''' <summary>
    ''' BeginInit and EndInit bracket InitClass, which sets up the table's columns.
    ''' </summary>
    Public Sub New()
      TableName = "ProductBarcodes"
      BeginInit()
      InitClass()
      EndInit()
    End Sub

    ''' <summary>
    ''' Copies table-level settings only; the argument table must belong to a DataSet, and no
    ''' columns are created or bound here.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      TableName = table.TableName
      ' A setting is copied only where it differs from the DataSet's own, so matching ones keep
      ' following the DataSet.
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
        CaseSensitive = table.CaseSensitive
      End If
      If table.Locale.ToString <> table.DataSet.Locale.ToString Then
        Locale = table.Locale
      End If
      If table.Namespace <> table.DataSet.Namespace Then
        Me.Namespace = table.Namespace
      End If
      Prefix = table.Prefix
      MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>
    ''' The base constructor restores the columns from serialized data; InitVars then rebinds the
    ''' column fields, which serialization does not restore.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
      InitVars()
    End Sub

#End Region

#Region " Public Properties "

    Public ReadOnly Property fldProductCodeColumn() As DataColumn
      Get
        Return m_dcfldProductCode
      End Get
    End Property

    Public ReadOnly Property fldProductAltBarcodesColumn() As DataColumn
      Get
        Return m_dcfldProductAltBarcodes
      End Get
    End Property

    Public ReadOnly Property fldProductAltSupplierColumn() As DataColumn
      Get
        Return m_dcfldProductAltSupplier
      End Get
    End Property

    Public ReadOnly Property fldProductAltSupplierCodeColumn() As DataColumn
      Get
        Return m_dcfldProductAltSupplierCode
      End Get
    End Property

    ''' <summary>
    ''' The number of rows currently in the table, deleted-but-not-accepted rows included.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
      Get
        Return Rows.Count
      End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrProductBarcodes
      Get
        ' The cast fails if a row at that position is not a clsDrProductBarcodes.
        Return CType(Rows(index), clsDrProductBarcodes)
      End Get
    End Property

#End Region

#Region " RowChanging Event "

    Public Event ProductBarcodesRowChanging As ProductBarcodesRowChangeEventHandler

    Public Event ProductBarcodesRowChanged As ProductBarcodesRowChangeEventHandler

    Public Event ProductBarcodesRowDeleting As ProductBarcodesRowChangeEventHandler

    Public Event ProductBarcodesRowDeleted As ProductBarcodesRowChangeEventHandler

#End Region

#Region " Public Functions "

    Public Overloads Sub AddProductBarcodesRow(ByVal row As clsDrProductBarcodes)
      Rows.Add(row)
    End Sub

    Public Overloads Function AddProductBarcodesRow( _
    ByVal fldProductCode As String _
    , ByVal fldProductAltBarcodes As Long _
    , ByVal fldProductAltSupplier As String _
    , ByVal fldProductAltSupplierCode As String _
   ) As clsDrProductBarcodes

      ' NewRow builds a detached row with this table's schema; it joins the table only at Rows.Add
      ' below.
      Dim dtProductBarcodesRow As clsDrProductBarcodes = CType(NewRow, clsDrProductBarcodes)
      ' Four slots, indexes 0 to 3, one per column.
      Dim objColumnValues(3) As Object

      objColumnValues(0) = fldProductCode
      objColumnValues(1) = fldProductAltBarcodes
      objColumnValues(2) = fldProductAltSupplier
      objColumnValues(3) = fldProductAltSupplierCode

      ' ItemArray assigns values by position, so this order must match the column order set up in
      ' InitClass.
      dtProductBarcodesRow.ItemArray = objColumnValues

      ' Adding can throw, for example on a duplicate key if the table has one.
      Rows.Add(dtProductBarcodesRow)

      Return dtProductBarcodesRow

    End Function

    Public Overrides Function Clone() As DataTable
      ' The base Clone creates the new table through CreateInstance and copies the schema but not
      ' these fields, hence the InitVars call.
      Dim cln As clsDtProductBarcodes = CType(MyBase.Clone, clsDtProductBarcodes)
      cln.InitVars()
      Return cln
    End Function

    Protected Overrides Function CreateInstance() As DataTable
      ' Gives the base class a way to create the typed table when it copies the schema.
      Return New clsDtProductBarcodes()
    End Function

    Friend Sub InitVars()
      ' Columns are looked up by name; a name not in the table leaves its field Nothing.
      m_dcfldProductCode = MyBase.Columns(FieldNamefldProductCode)
      m_dcfldProductAltBarcodes = MyBase.Columns(FieldNamefldProductAltBarcodes)
      m_dcfldProductAltSupplier = MyBase.Columns(FieldNamefldProductAltSupplier)
      m_dcfldProductAltSupplierCode = MyBase.Columns(FieldNamefldProductAltSupplierCode)
    End Sub

#End Region

  End Class

#End Region

End Class
