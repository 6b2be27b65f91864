' Provides data access for the Supplier table. Delete builds a parameterised DELETE statement and
' runs it against the database. The two Lookup functions filter an in-memory clsDtSupplier
' instead, turning the same SqlParameter list into a DataTable.Select expression. In every case
' the parameter name without its leading "@" is used as the column name, and all criteria are
' joined with AND. The Param and LikeParam factories build those parameters with the matching
' names and SQL types. The nested clsDtSupplier is the strongly typed table the lookups read from
' and return.
Option Explicit On
Option Strict On


Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbSupplier

  ''' <summary>
  ''' Delete records from the database
  ''' </summary>
  ''' <param name="scConnection">Connection to database</param>
  ''' <param name="stTransaction">Transaction on database</param>
  ''' <param name="aspParams">Search values to use as criteria for which records to delete</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    ' Only column names, taken from the parameter names, are written into the SQL text. Every
    ' value reaches the server as a parameter.
    Try
      Const strTABLE_NAME As String = "Supplier"
      Dim lstrFilterCriteria As New List(Of String)
      Dim sSQLcmd As String = "DELETE FROM [" & strTABLE_NAME & "]"

      ' Each parameter adds one "[column] = @name" term, so passing a column twice gives two ANDed
      ' terms.
      For Each spThisParameter As SqlParameter In aspParams
        If Not spThisParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParameter.ParameterName)
        ' Trim strips "@" from both ends of the name, so "@fldSupplierCode" becomes
        ' "[fldSupplierCode] = @fldSupplierCode".
        lstrFilterCriteria.Add("[" & spThisParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThisParameter.ParameterName)
      Next
      ' With no parameters, no WHERE clause is added and the statement deletes every row of the
      ' table.
      If lstrFilterCriteria.Count > 0 Then sSQLcmd &= " WHERE " & Join(lstrFilterCriteria.ToArray, " AND ")

      ' The command runs on the caller's connection and joins the caller's transaction, so the
      ' caller opens the connection and decides whether to commit or roll back. The deletion only
      ' becomes permanent when that transaction commits.
      Using cmdDB As New SqlCommand(sSQLcmd, scConnection, stTransaction)
        ' Allows 30 seconds before the command times out and the resulting exception is wrapped
        ' below.
        cmdDB.CommandTimeout = 30
        ' The same parameter objects whose names built the WHERE clause supply its values, so the
        ' names and placeholders always match.
        cmdDB.Parameters.AddRange(aspParams)
        cmdDB.ExecuteNonQuery()
      End Using

    Catch threadEx As Threading.ThreadAbortException
      ' Rethrows a thread abort unchanged so it is not wrapped in an ApplicationException like
      ' other errors.
      Throw
    Catch ex As Exception
      ' Adds the method and table name to the message and keeps the original exception as
      ' InnerException.
      Throw New ApplicationException("clsDbSupplier.Delete: Error deleting data from table """ & "Supplier" & """: " & ex.Message, ex)
    End Try
  End Sub


  ''' <summary>
  ''' Finds first record that matches specified criteria.
  ''' </summary>
  ''' <param name="aspParams">Fields to search on</param>
  ''' <remarks>Returns record containing specified data</remarks>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtSupplier, ByVal ParamArray aspParams() As SqlParameter) As clsDrSupplier
    Const strTABLE_NAME As String = "Supplier"
    Dim lstrFilterCriteria As New List(Of String)
    Dim drFoundRows() As clsDrSupplier

    ' Builds a DataTable.Select filter in memory rather than querying the database. Each value is
    ' written as a literal in the expression syntax that matches its runtime type.
    Try
      For Each spThisParameter As SqlParameter In aspParams

        If Not spThisParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParameter.ParameterName)

        ' The String test runs before IsNumeric. Without that order, a string value such as "123"
        ' would pass IsNumeric and be compared as the unquoted number 123.
        If TypeOf spThisParameter.Value Is String Then
          ' Single quotes are doubled for the expression syntax, so "O'Neil" on @fldSupplierName
          ' becomes "fldSupplierName = 'O''Neil'". Substring(1) drops only the first character,
          ' the checked "@".
          lstrFilterCriteria.Add(spThisParameter.ParameterName.Substring(1) & " = '" & DirectCast(spThisParameter.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf spThisParameter.Value Is Boolean Then
          ' A Boolean becomes True or False, for example "fldSupplierActive = True".
          lstrFilterCriteria.Add(spThisParameter.ParameterName.Substring(1) & " = " & CBool(spThisParameter.Value).ToString)
        ElseIf TypeOf spThisParameter.Value Is DateTime Then
          ' Invariant formatting keeps the "/" and ":" separators literal, and the value is
          ' wrapped in "#" as a date literal with seven fractional-second digits.
          lstrFilterCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spThisParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThisParameter.Value))
        ElseIf IsNumeric(spThisParameter.Value) Then
          ' Invariant number formatting keeps "." as the decimal point, so 1.5 is written "1.5"
          ' even where the current culture uses a comma.
          lstrFilterCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spThisParameter.ParameterName.Substring(1) & " = {0}", spThisParameter.Value))
        ElseIf TypeOf spThisParameter.Value Is Guid Then
          ' A Guid is compared as its quoted string form.
          lstrFilterCriteria.Add(spThisParameter.ParameterName.Substring(1) & " = '" & DirectCast(spThisParameter.Value, Guid).ToString & "'")
        Else
          ' Any other type throws, DBNull included, so a parameter from
          ' ParamfldSupplierTerms(Nothing) cannot be used here. A value of Nothing fails on
          ' GetType instead, and both errors are wrapped below.
          Throw New ApplicationException("Cannot select by data type '" & spThisParameter.Value.GetType.ToString & "' on field [" & spThisParameter.ParameterName.Substring(1) & "]")
        End If

      Next

      ' All terms are ANDed. When several rows match, the first row of Select's result is
      ' returned.
      drFoundRows = DirectCast(dtTable.Select(String.Join(" AND ", lstrFilterCriteria.ToArray)), clsDrSupplier())
      If drFoundRows Is Nothing OrElse drFoundRows.Length = 0 Then
        ' No match returns Nothing rather than throwing, so callers must test the result.
        Return Nothing
      Else
        Return drFoundRows(0)
      End If

    Catch threadEx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSupplier.LookupDataRowFromTable: Error filtering data in table """ & strTABLE_NAME & """: " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Filters records in dataset to contain just those that match specified criteria.
  ''' </summary>
  ''' <param name="aspParams">Fields to search on</param>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtSupplier, ByVal ParamArray aspParams() As SqlParameter) As clsDtSupplier
    Const strTABLE_NAME As String = "Supplier"
    Dim lstrFilterCriteria As New List(Of String)
    Dim drFoundRows() As clsDrSupplier
    Dim dtReturnValue As clsDtSupplier

    Try
      ' The result table is created before filtering, so when nothing matches the caller gets an
      ' empty clsDtSupplier, never Nothing.
      dtReturnValue = New clsDtSupplier

      For Each spThisParameter As SqlParameter In aspParams

        If Not spThisParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParameter.ParameterName)

        If TypeOf spThisParameter.Value Is String Then
          lstrFilterCriteria.Add(spThisParameter.ParameterName.Substring(1) & " = '" & DirectCast(spThisParameter.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf spThisParameter.Value Is Boolean Then
          lstrFilterCriteria.Add(spThisParameter.ParameterName.Substring(1) & " = " & CBool(spThisParameter.Value).ToString)
        ElseIf TypeOf spThisParameter.Value Is DateTime Then
          lstrFilterCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spThisParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThisParameter.Value))
        ElseIf IsNumeric(spThisParameter.Value) Then
          lstrFilterCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spThisParameter.ParameterName.Substring(1) & " = {0}", spThisParameter.Value))
        ElseIf TypeOf spThisParameter.Value Is Guid Then
          ' Produces the same quoted Guid text as LookupDataRowFromTable, using Object.ToString
          ' instead of a cast.
          lstrFilterCriteria.Add(spThisParameter.ParameterName.Substring(1) & " = '" & spThisParameter.Value.ToString & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & spThisParameter.Value.GetType.ToString & "' on field [" & spThisParameter.ParameterName.Substring(1) & "]")
        End If

      Next

      ' Applies the same ANDed filter as LookupDataRowFromTable but keeps every match, not just
      ' the first.
      drFoundRows = DirectCast(dtTable.Select(String.Join(" AND ", lstrFilterCriteria.ToArray)), clsDrSupplier())
      If drFoundRows IsNot Nothing Then
        For Each drFoundRow As clsDrSupplier In drFoundRows
          ' ImportRow copies each row's values and row state into the new table, leaving dtTable
          ' and its rows unchanged.
          dtReturnValue.ImportRow(drFoundRow)
        Next
      End If

    Catch threadEx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSupplier.LookupDataTableFromTable: Error filtering data in table """ & strTABLE_NAME & """: " & ex.Message, ex)
    End Try

    ' Returned outside the Try, so the result is only produced when filtering succeeded.
    Return dtReturnValue
  End Function


  ''' <summary>
  ''' Each Param factory sets the name to "@" plus the column name, because Delete and the lookups
  ''' take the column name from it. Each LikeParam factory uses the same name but a pattern value.
  ''' </summary>
  Friend Shared Function ParamfldSupplierCode(strfldSupplierCode As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierCode}
  End Function

  Friend Shared Function LikeParamfldSupplierCode(strfldSupplierCode As String) As SqlParameter
    ' Wraps the value in % for a contains-match and writes %, _ and [ as [%], [_] and [[] so each
    ' is matched literally; "5%" becomes "%5[%]%". A Nothing argument throws on Replace. Delete
    ' and the lookups compare with "=", so there this value is matched literally, wildcards
    ' included.
    Return New SqlParameter() With {.ParameterName = "@fldSupplierCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierCode) & "%"}
  End Function
  ''' <summary>
  ''' Passes the argument straight through as the Value, with no Nothing-to-DBNull mapping as in
  ''' ParamfldSupplierTerms.
  ''' </summary>
  Friend Shared Function ParamfldSupplierName(strfldSupplierName As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierName", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierName}
  End Function

  Friend Shared Function LikeParamfldSupplierName(strfldSupplierName As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierName) & "%"}
  End Function
  Friend Shared Function ParamfldSupplierAddress(strfldSupplierAddress As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierAddress", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierAddress}
  End Function

  Friend Shared Function LikeParamfldSupplierAddress(strfldSupplierAddress As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierAddress", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierAddress) & "%"}
  End Function
  Friend Shared Function ParamfldSupplierCity(strfldSupplierCity As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierCity", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierCity}
  End Function

  Friend Shared Function LikeParamfldSupplierCity(strfldSupplierCity As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierCity", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierCity) & "%"}
  End Function
  Friend Shared Function ParamfldSupplierPostCode(strfldSupplierPostCode As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierPostCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierPostCode}
  End Function

  Friend Shared Function LikeParamfldSupplierPostCode(strfldSupplierPostCode As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierPostCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierPostCode) & "%"}
  End Function
  Friend Shared Function ParamfldSupplierTel(strfldSupplierTel As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierTel", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierTel}
  End Function

  Friend Shared Function LikeParamfldSupplierTel(strfldSupplierTel As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierTel", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierTel) & "%"}
  End Function
  Friend Shared Function ParamfldSupplierFax(strfldSupplierFax As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierFax", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierFax}
  End Function

  Friend Shared Function LikeParamfldSupplierFax(strfldSupplierFax As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierFax", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierFax) & "%"}
  End Function
  Friend Shared Function ParamfldSupplierEmail(strfldSupplierEmail As String) As SqlParameter
    ' The email column is typed NVarChar here, while most text columns in this file use VarChar.
    Return New SqlParameter() With {.ParameterName = "@fldSupplierEmail", .SqlDbType = SqlDbType.NVarChar, .Value = strfldSupplierEmail}
  End Function

  Friend Shared Function LikeParamfldSupplierEmail(strfldSupplierEmail As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierEmail", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierEmail) & "%"}
  End Function
  Friend Shared Function ParamfldSupplierWeb(strfldSupplierWeb As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierWeb", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierWeb}
  End Function

  Friend Shared Function LikeParamfldSupplierWeb(strfldSupplierWeb As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierWeb", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierWeb) & "%"}
  End Function
  Friend Shared Function ParamfldSupplierABN(strfldSupplierABN As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierABN", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierABN}
  End Function

  Friend Shared Function LikeParamfldSupplierABN(strfldSupplierABN As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierABN", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierABN) & "%"}
  End Function
  Friend Shared Function ParamfldSupplierContact1(strfldSupplierContact1 As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierContact1", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierContact1}
  End Function

  Friend Shared Function LikeParamfldSupplierContact1(strfldSupplierContact1 As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierContact1", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierContact1) & "%"}
  End Function
  Friend Shared Function ParamfldSupplierContact2(strfldSupplierContact2 As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierContact2", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierContact2}
  End Function

  Friend Shared Function LikeParamfldSupplierContact2(strfldSupplierContact2 As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierContact2", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierContact2) & "%"}
  End Function
  ''' <summary>
  ''' Bit is the only non-text parameter type, and this column has no LikeParam variant. In the
  ''' lookups its Boolean value takes the True/False branch.
  ''' </summary>
  Friend Shared Function ParamfldSupplierActive(blnfldSupplierActive As Boolean) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldSupplierActive}
  End Function

  Friend Shared Function ParamfldSupplierState(strfldSupplierState As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierState", .SqlDbType = SqlDbType.VarChar, .Value = strfldSupplierState}
  End Function

  Friend Shared Function LikeParamfldSupplierState(strfldSupplierState As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldSupplierState", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierState) & "%"}
  End Function
  ''' <summary>
  ''' Built step by step because the value depends on whether the argument is Nothing.
  ''' </summary>
  Friend Shared Function ParamfldSupplierTerms(strfldSupplierTerms As String) As SqlParameter
    Dim spReturnValue As New SqlParameter
    spReturnValue.ParameterName = "@fldSupplierTerms"
    spReturnValue.SqlDbType = SqlDbType.NVarChar
    ' Nothing is sent as DBNull.Value, so the database receives NULL. Delete would then compare "=
    ' NULL", and the lookups reject DBNull.
    If strfldSupplierTerms Is Nothing Then
      spReturnValue.Value = System.DBNull.Value
    Else
      spReturnValue.Value = strfldSupplierTerms
    End If
    Return spReturnValue
  End Function

  Friend Shared Function LikeParamfldSupplierTerms(strfldSupplierTerms As String) As SqlParameter
    ' Uses NVarChar like ParamfldSupplierTerms, but does not map Nothing to DBNull.
    Return New SqlParameter() With {.ParameterName = "@fldSupplierTerms", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strfldSupplierTerms) & "%"}
  End Function

Partial Friend Class clsDtSupplier
  Inherits TypedTableBase(Of clsDrSupplier)

#Region " Class Member Declarations "
#End Region

  ''' <summary>
  ''' TableName "Supplier" matches the table name used by the data-access methods above.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    Me.TableName = "Supplier"
    ' BeginInit and EndInit wrap InitClass, so the table's initialisation is completed as a single
    ' step at EndInit.
    Me.BeginInit()
    Me.InitClass()
    Me.EndInit()
  End Sub

  ''' <summary>
  ''' Copies naming and capacity settings from an existing table but builds no columns itself.
  ''' </summary>
  Friend Sub New(ByVal table As DataTable)
    MyBase.New()
    Me.TableName = table.TableName
    ' CaseSensitive, Locale and Namespace are copied only when they differ from the containing
    ' DataSet. A table that belongs to no DataSet therefore throws on table.DataSet.
    If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
      Me.CaseSensitive = table.CaseSensitive
    End If
    If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
      Me.Locale = table.Locale
    End If
    If (table.Namespace <> table.DataSet.Namespace) Then
      Me.Namespace = table.Namespace
    End If
    Me.Prefix = table.Prefix
    Me.MinimumCapacity = table.MinimumCapacity
  End Sub

  ''' <summary>
  ''' The base constructor restores the serialized table, then InitVars runs on the restored
  ''' instance.
  ''' </summary>
  Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
    Me.InitVars()
  End Sub

  ''' <summary>
  ''' The column properties return the stored DataColumn fields, for use in expressions and column
  ''' lookups.
  ''' </summary>
  Public ReadOnly Property fldSupplierCodeColumn() As DataColumn
    Get
      Return m_dcfldSupplierCode
    End Get
  End Property

  Public ReadOnly Property fldSupplierNameColumn() As DataColumn
    Get
      Return m_dcfldSupplierName
    End Get
  End Property

  Public ReadOnly Property fldSupplierAddressColumn() As DataColumn
    Get
      Return m_dcfldSupplierAddress
    End Get
  End Property

  Public ReadOnly Property fldSupplierCityColumn() As DataColumn
    Get
      Return m_dcfldSupplierCity
    End Get
  End Property

  Public ReadOnly Property fldSupplierPostCodeColumn() As DataColumn
    Get
      Return m_dcfldSupplierPostCode
    End Get
  End Property

  Public ReadOnly Property fldSupplierTelColumn() As DataColumn
    Get
      Return m_dcfldSupplierTel
    End Get
  End Property

  Public ReadOnly Property fldSupplierFaxColumn() As DataColumn
    Get
      Return m_dcfldSupplierFax
    End Get
  End Property

  Public ReadOnly Property fldSupplierEmailColumn() As DataColumn
    Get
      Return m_dcfldSupplierEmail
    End Get
  End Property

  Public ReadOnly Property fldSupplierWebColumn() As DataColumn
    Get
      Return m_dcfldSupplierWeb
    End Get
  End Property

  Public ReadOnly Property fldSupplierABNColumn() As DataColumn
    Get
      Return m_dcfldSupplierABN
    End Get
  End Property

  Public ReadOnly Property fldSupplierContact1Column() As DataColumn
    Get
      Return m_dcfldSupplierContact1
    End Get
  End Property

  Public ReadOnly Property fldSupplierContact2Column() As DataColumn
    Get
      Return m_dcfldSupplierContact2
    End Get
  End Property

  Public ReadOnly Property fldSupplierActiveColumn() As DataColumn
    Get
      Return m_dcfldSupplierActive
    End Get
  End Property

  Public ReadOnly Property fldSupplierStateColumn() As DataColumn
    Get
      Return m_dcfldSupplierState
    End Get
  End Property

  Public ReadOnly Property fldSupplierTermsColumn() As DataColumn
    Get
      Return m_dcfldSupplierTerms
    End Get
  End Property


  ''' <summary>
  ''' Equals Rows.Count and includes rows in every row state, deleted rows included.
  ''' </summary>
  Public ReadOnly Property Count() As Integer
    Get
      Return Me.Rows.Count
    End Get
  End Property

  ''' <summary>
  ''' Casts the row at the index to clsDrSupplier. An out-of-range index throws from the Rows
  ''' collection.
  ''' </summary>
  Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrSupplier
    Get
      Return CType(Me.Rows(index), clsDrSupplier)
    End Get
  End Property

  ''' <summary>
  ''' Adds a row that was created by this table, for example through NewRow.
  ''' </summary>
  Public Overloads Sub AddSupplierRow(ByVal row As clsDrSupplier)
    Me.Rows.Add(row)
  End Sub

  ''' <summary>
  ''' Creates, fills, adds and returns a new row in a single call. Rows.Add can throw if the values
  ''' break a column constraint.
  ''' </summary>
  Public Overloads Function AddSupplierRow(fldSupplierCode As String, fldSupplierName As String, fldSupplierAddress As String, fldSupplierCity As String, fldSupplierPostCode As String, fldSupplierTel As String, fldSupplierFax As String, fldSupplierEmail As String, fldSupplierWeb As String, fldSupplierABN As String, fldSupplierContact1 As String, fldSupplierContact2 As String, fldSupplierActive As Boolean, fldSupplierState As String, fldSupplierTerms As String) As clsDrSupplier
    Dim rowclsDrSupplier As clsDrSupplier = CType(Me.NewRow, clsDrSupplier)
    ' ItemArray assigns values by position. This order, fldSupplierCode first through
    ' fldSupplierTerms fifteenth, must match the table's column order, with fldSupplierActive at
    ' index 12.
    Dim columnValuesArray() As Object = New Object() {fldSupplierCode, fldSupplierName, fldSupplierAddress, fldSupplierCity, fldSupplierPostCode, fldSupplierTel, fldSupplierFax, fldSupplierEmail, fldSupplierWeb, fldSupplierABN, fldSupplierContact1, fldSupplierContact2, fldSupplierActive, fldSupplierState, fldSupplierTerms}
    rowclsDrSupplier.ItemArray = columnValuesArray
    Me.Rows.Add(rowclsDrSupplier)
    Return rowclsDrSupplier
  End Function

  ''' <summary>
  ''' The base Clone copies the schema without rows into a new instance, and InitVars then runs on
  ''' the copy before it is returned.
  ''' </summary>
  Public Overrides Function Clone() As DataTable
    Dim cln As clsDtSupplier = CType(MyBase.Clone, clsDtSupplier)
    cln.InitVars()
    Return cln
  End Function

  ''' <summary>
  ''' The base DataTable calls this when it needs a new table of this type, such as during Clone, so
  ''' copies stay clsDtSupplier.
  ''' </summary>
  Protected Overrides Function CreateInstance() As DataTable
    Return New clsDtSupplier
  End Function

End Class

End Class
