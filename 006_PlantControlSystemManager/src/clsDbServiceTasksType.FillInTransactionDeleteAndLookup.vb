' Reads, deletes and filters rows of the ServiceTasksType table for the class this part belongs
' to. The Fill variants build a SELECT over the three columns and turn each SqlParameter name into
' a WHERE term on the column of the same name. They load the result into the DataSet table
' "ServiceTasksType", and the Delete variants build the same kind of WHERE for a DELETE. The Param
' functions produce parameters whose names already match those columns, so their output can be
' passed straight to Fill, Delete or the Lookup functions. The Lookup functions filter an
' in-memory clsDtServiceTasksType instead of the database, turning the same parameters into a
' DataTable.Select expression. Every method shown that catches errors wraps them in an
' ApplicationException carrying the original as inner exception, except ThreadAbortException,
' which is rethrown as is.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbServiceTasksType

#Region "  --- Basic SQL Functions  ----------------------------------------------"

  ''' <summary>
  ''' Loads rows matching all given parameters by equality, sorted by strOrderBy, into the DataSet.
  ''' The caller supplies the connection and may pass Nothing as the transaction; the data adapter
  ''' opens a closed connection for the duration of Fill and closes it again afterwards.
  ''' </summary>
  Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      'create the sql
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      Dim asWhere As New List(Of String)
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        ' Each parameter name must start with '@' because the same name serves both as the SQL
        ' placeholder and, stripped of '@', as the column name.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Example: a parameter named "@fldServiceTasksTypeActive" yields
        ' "[fldServiceTasksTypeActive] = @fldServiceTasksTypeActive". Trim removes '@' from both
        ' ends of the name.
        asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters no WHERE clause is added and every row of the table is selected;
      ' several terms are joined with AND, so a row must match all of them.
      If (asWhere.Count > 0) Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      ' The sort text passes through OrderByTerm before it is appended, and it goes after the
      ' WHERE clause because SQL requires that order.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      'select the data
      Using cmSqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSqlCommand.CommandTimeout = 30
        ' The caller's own parameter objects are added, so each placeholder written into the WHERE
        ' text finds its value here.
        cmSqlCommand.Parameters.AddRange(aspParams)
        Using daSqlAdapter As New SqlDataAdapter(cmSqlCommand)
          ' Rows are added to the DataSet table named "ServiceTasksType", which Fill creates if
          ' the DataSet does not have it yet.
          daSqlAdapter.Fill(dsDataSet, "ServiceTasksType")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unchanged so the abort is not hidden inside the
      ' ApplicationException wrapper below.
      Throw
    Catch ex As Exception
      ' Any other failure, including a parameter name without '@', is wrapped with the table name
      ' and keeps the original as InnerException.
      Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Like the sorted equality fill but without ORDER BY, and string-valued parameters are compared
  ''' with LIKE, so '%' or '_' in their value act as wildcards. Non-string values, such as the
  ''' Boolean from ParamfldServiceTasksTypeActive, still use '='.
  ''' </summary>
  Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      'create the sql
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      Dim asWhere As New List(Of String)
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice rests on the runtime type of Value:
        ' LikeParamfldServiceTasksTypeDescription("pump") gives the value "%pump%", and
        ' "[fldServiceTasksTypeDescription] LIKE @fldServiceTasksTypeDescription" then matches any
        ' description containing pump.
        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If (asWhere.Count > 0) Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

      'select the data
      Using cmSqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSqlCommand.CommandTimeout = 30
        cmSqlCommand.Parameters.AddRange(aspParams)
        Using daSqlAdapter As New SqlDataAdapter(cmSqlCommand)
          daSqlAdapter.Fill(dsDataSet, "ServiceTasksType")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Combines the LIKE rules of FillLike with the ORDER BY of FillSort; its WHERE building is
  ''' identical to FillLike's.
  ''' </summary>
  Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      'create the sql
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      Dim asWhere As New List(Of String)
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If (asWhere.Count > 0) Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      'select the data
      Using cmSqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSqlCommand.CommandTimeout = 30
        cmSqlCommand.Parameters.AddRange(aspParams)
        Using daSqlAdapter As New SqlDataAdapter(cmSqlCommand)
          daSqlAdapter.Fill(dsDataSet, "ServiceTasksType")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the single row whose ID equals lngfldServiceTasksTypeID; if no row has that ID, nothing
  ''' is added to the DataSet and no error is raised.
  ''' </summary>
  Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldServiceTasksTypeID As Int64)
    Try
      'create the sql
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

      'select the data
      Using cmSqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSqlCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Int64 argument, giving BigInt, the same type
        ' ParamfldServiceTasksTypeID sets explicitly.
        cmSqlCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
        Using daSqlAdapter As New SqlDataAdapter(cmSqlCommand)
          daSqlAdapter.Fill(dsDataSet, "ServiceTasksType")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes the row with the given ID on a connection of its own built from
  ''' modGlobals.Connection.PcsConnectionString, so the delete commits by itself and takes part in
  ''' no caller transaction. An ID that does not exist affects no rows and raises no error.
  ''' </summary>
  Friend Shared Sub Delete(ByVal lngfldServiceTasksTypeID As Int64)
    Try
      'create the sql
      Dim strSQL As String = "DELETE FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

      'delete the data
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmSqlCommand As New SqlCommand(strSQL, scConnection)
          cmSqlCommand.CommandTimeout = 30
          cmSqlCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
          cmSqlCommand.ExecuteNonQuery()
        End Using
        ' If an exception occurs before this Close, the enclosing Using still disposes the
        ' connection.
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.Delete: Error deleting data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes every row matching all given parameters, on its own connection. Called with no
  ''' parameters, the statement has no WHERE clause and removes every row of the table.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
    Try
      'create the sql
      Dim strSQL As String = "DELETE FROM [ServiceTasksType]"
      Dim asWhere As New List(Of String)
      Dim spParam As SqlParameter
      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        ' The connection is opened before the names are checked, so a name without '@' throws
        ' while it is open; the enclosing Using disposes it on the way out.
        scConnection.Open()
        For Each spParam In aspParams
          If Not spParam.ParameterName.StartsWith("@") Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          End If
          asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        Next
        If (asWhere.Count > 0) Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

        'delete the data
        Using cmSQLCommand As New SqlClient.SqlCommand(strSQL, scConnection)
          cmSQLCommand.CommandTimeout = 30
          cmSQLCommand.Parameters.AddRange(aspParams)
          cmSQLCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.Delete: Error deleting data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by ID on the caller's connection, which must already be open because this method
  ''' neither opens nor closes it. No transaction is attached, and SqlClient rejects the command if
  ''' that connection has a pending local transaction; the overload taking the transaction covers
  ''' that case.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldServiceTasksTypeID As Int64)
    Try
      'create the sql
      Dim strSQL As String = "DELETE FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

      'delete the data
      Using cmSqlCommand As New SqlCommand(strSQL, scConnection)
        cmSqlCommand.CommandTimeout = 30
        cmSqlCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
        cmSqlCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.Delete: Error deleting data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Parameter-driven delete on the caller's already open connection; as with the other Delete
  ''' forms, an empty parameter list leaves the DELETE without a WHERE clause.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      'create the sql
      Dim strSQL As String = "DELETE FROM [ServiceTasksType]"
      Dim asWhere As New List(Of String)
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If (asWhere.Count > 0) Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

      'delete the data
      Using cmSqlCommand As New SqlCommand(strSQL, scConnection)
        cmSqlCommand.CommandTimeout = 30
        cmSqlCommand.Parameters.AddRange(aspParams)
        cmSqlCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.Delete: Error deleting data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by ID inside the caller's transaction, so the removal is undone if that transaction
  ''' rolls back; scConnection must be the connection the transaction belongs to.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldServiceTasksTypeID As Int64)
    Try
      'create the sql
      Dim strSQL As String = "DELETE FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

      'delete the data
      Using cmSqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSqlCommand.CommandTimeout = 30
        cmSqlCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
        cmSqlCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.Delete: Error deleting data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Parameter-driven delete inside the caller's transaction; the WHERE text is built exactly as in
  ''' the other parameter-driven Delete forms.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      'create the sql
      Dim strSQL As String = "DELETE FROM [ServiceTasksType]"
      Dim asWhere As New List(Of String)
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If (asWhere.Count > 0) Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

      'delete the data
      Using cmSqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSqlCommand.CommandTimeout = 30
        cmSqlCommand.Parameters.AddRange(aspParams)
        cmSqlCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.Delete: Error deleting data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Searches rows already loaded in dtTable rather than the database and returns the first row
  ''' matching all parameters, or Nothing when none match. Values are written into the
  ''' DataTable.Select filter expression as literals, since Select takes no parameters, and the
  ''' field name is the parameter name without its first character.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtServiceTasksType, ByVal ParamArray aspParams() As SqlParameter) As clsDrServiceTasksType
    Dim asWhere As New List(Of String)
    Try
      Dim spParam As SqlParameter
      Dim drRows() As clsDrServiceTasksType
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String is tested before IsNumeric so text such as "42" stays a quoted string literal;
        ' doubling each quote keeps the literal intact, e.g. it's becomes 'it''s'.
        If TypeOf spParam.Value Is String Then
          asWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' CStr of a Boolean gives True or False, which the filter syntax reads as Boolean
          ' constants.
          asWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is DateTime Then
          ' Dates are written between '#' in month/day/year order with the invariant culture, so
          ' the filter text does not depend on the machine's locale.
          asWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' Invariant number formatting keeps '.' as the decimal separator, e.g. 2.5 stays "2.5"
          ' on a machine whose culture uses a comma.
          asWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          ' A Guid is written as quoted text in its standard ToString form.
          asWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          ' Any other type, DBNull included, ends up here; a Nothing value makes GetType fail
          ' instead, and either way the outer handler wraps the error.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      'filter the data
      drRows = DirectCast(dtTable.Select(String.Join(" AND ", asWhere.ToArray)), clsDrServiceTasksType())
      ' An empty parameter list gives an empty filter, for which Select returns every row, so the
      ' first row of the table comes back; only the first match is returned even when several rows
      ' qualify.
      If (drRows Is Nothing) OrElse (drRows.Length = 0) Then Return Nothing
      Return drRows(0)
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.LookupDataRowFromTable: Error filtering data in table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Builds the filter the same way as LookupDataRowFromTable, but copies every matching row into a
  ''' new clsDtServiceTasksType and returns it; when nothing matches, the result is an empty table
  ''' rather than Nothing.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtServiceTasksType, ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasksType
    Dim asWhere As New List(Of String)
    Dim spParam As SqlParameter
    Dim drRows() As clsDrServiceTasksType
    Dim drRow As clsDrServiceTasksType
    Dim dtResult As clsDtServiceTasksType
    Try
      ' The result table is created before the loop so it exists even when no parameters are
      ' given.
      dtResult = New clsDtServiceTasksType
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          asWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          asWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is DateTime Then
          asWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          asWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          asWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      'filter the data
      drRows = DirectCast(dtTable.Select(String.Join(" AND ", asWhere.ToArray)), clsDrServiceTasksType())
      If drRows IsNot Nothing Then
        For Each drRow In drRows
          ' ImportRow copies each row's values and row state into dtResult, so edits to the
          ' returned rows do not change dtTable.
          dtResult.ImportRow(drRow)
        Next
      End If
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.LookupDataTableFromTable: Error filtering data in table ""ServiceTasksType"": " & ex.Message, ex)
    End Try
    Return dtResult
  End Function

  ''' <summary>
  ''' Builds an equality parameter for the ID column; its name without the '@' is the column name
  ''' that the Fill, Delete and Lookup methods write into their WHERE or filter text.
  ''' </summary>
  Friend Shared Function ParamfldServiceTasksTypeID(ByVal lngfldServiceTasksTypeID As Int64) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@fldServiceTasksTypeID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldServiceTasksTypeID}
  End Function

  Friend Shared Function ParamfldServiceTasksTypeDescription(ByVal strfldServiceTasksTypeDescription As String) As SqlParameter
    ' Typed as VarChar; unlike the value from LikeParamfldServiceTasksTypeDescription, this one is
    ' passed unescaped, yet FillLike and FillLikeSort still compare it with LIKE because it is a
    ' string.
    Return New SqlParameter With {.ParameterName = "@fldServiceTasksTypeDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldServiceTasksTypeDescription}
  End Function

  Friend Shared Function LikeParamfldServiceTasksTypeDescription(ByVal strfldServiceTasksTypeDescription As String) As SqlParameter
    ' Wraps the text in '%' so the column matches any description containing it. A literal '%',
    ' '_' or '[' is escaped as "[%]", "[_]" or "[[]": "50%" becomes "%50[%]%". A Nothing argument
    ' throws before a parameter is built.
    Return New SqlParameter With {.ParameterName = "@fldServiceTasksTypeDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldServiceTasksTypeDescription) & "%"}
  End Function

  Friend Shared Function ParamfldServiceTasksTypeActive(ByVal blnfldServiceTasksTypeActive As Boolean) As SqlParameter
    ' Bit parameter for the active flag; because its value is Boolean, FillLike uses '=' for it
    ' and the Lookup functions write it as True or False.
    Return New SqlParameter With {.ParameterName = "@fldServiceTasksTypeActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldServiceTasksTypeActive}
  End Function

#End Region

  Partial Friend Class clsDtServiceTasksType
    Inherits TypedTableBase(Of clsDrServiceTasksType)

#Region " Col Vars "
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Creates an empty table named ServiceTasksType, with InitClass run between BeginInit and
    ''' EndInit so the setup counts as a single initialisation.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      Me.TableName = "ServiceTasksType"
      Me.BeginInit()
      InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies settings from an existing table; CaseSensitive, Locale and Namespace are copied only
    ''' where they differ from the owning DataSet's, leaving the others to follow the DataSet. The
    ''' source table must belong to a DataSet, because its DataSet is read for each comparison.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New()
      Me.TableName = table.TableName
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
    ''' Deserialization constructor: InitVars runs only after the base class has restored the table
    ''' from the serialization data.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
      InitVars()
    End Sub

#End Region

#Region " Column Properties "
    ''' <summary>
    ''' Each column accessor returns its stored column field rather than looking the column up by
    ''' name.
    ''' </summary>
    Public ReadOnly Property fldServiceTasksTypeIDColumn() As DataColumn
      Get
        Return m_dcfldServiceTasksTypeID
      End Get
    End Property

    Public ReadOnly Property fldServiceTasksTypeDescriptionColumn() As DataColumn
      Get
        Return m_dcfldServiceTasksTypeDescription
      End Get
    End Property

    Public ReadOnly Property fldServiceTasksTypeActiveColumn() As DataColumn
      Get
        Return m_dcfldServiceTasksTypeActive
      End Get
    End Property
#End Region

    ''' <summary>
    ''' Counts every entry in Rows, including rows marked Deleted whose deletion has not yet been
    ''' accepted.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' Indexes Rows by position and casts to the typed row; an index outside 0 to Count - 1 throws
    ''' from Rows.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrServiceTasksType
      Get
        Return DirectCast(Me.Rows(index), clsDrServiceTasksType)
      End Get
    End Property

    Public Event ServiceTasksTypeRowChanging As ServiceTasksTypeRowChangeEventHandler

  End Class

End Class
