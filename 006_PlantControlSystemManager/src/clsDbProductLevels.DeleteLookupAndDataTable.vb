Imports System.Globalization

Partial Friend NotInheritable Class clsDbProductLevels

#Region "Delete"


#Region "Delete - Data Access"

  ''' <summary>
  ''' Delete a(n) <see cref="clsDbProductLevels"/> object from the database.
  ''' </summary>
  ''' <param name="dtfldProductLevelsDate">Matches data in the <b>fldProductLevelsDate</b> column.</param>
  ''' <param name="strfldProductCode">Matches data in the <b>fldProductCode</b> column.</param>
  Friend Shared Sub Delete(ByVal dtfldProductLevelsDate As DateTime, _
                         ByVal strfldProductCode As String)

    ' The date must equal the stored value down to its time part, so a value with hours set does
    ' not match a row stored without them. The connection is opened here and closed before
    ' returning.
    Try

      ' Initialise our SQL Statement
      Dim strSQL As String = "DELETE FROM [ProductLevels] WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"

      ' The following code uses an appropriate "Using" function to ensure
      ' correct disposal of objects when they go out of scope...
      Using cnDatabaseConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

        ' Open the connection
        cnDatabaseConnection.Open()

        ' Start the command
        Using cmdDatabaseCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnDatabaseConnection)

          ' The command is allowed thirty seconds before it fails with a timeout, which the
          ' catch below wraps.
          cmdDatabaseCommand.CommandTimeout = 30

          ' Update the parameters
          cmdDatabaseCommand.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
          ' A Nothing product code is left as a null value rather than DBNull, and SqlClient
          ' reports it as a parameter that was not supplied. AddWithValue sends a String as
          ' NVarChar, unlike the VarChar set by ParamfldProductCode.
          cmdDatabaseCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

          ' Execute the SQL command
          cmdDatabaseCommand.ExecuteNonQuery()

        End Using

        ' Close the connection
        cnDatabaseConnection.Close()

      End Using

    Catch ex As Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not wrapped as an ApplicationException.
      Throw
    Catch ex As Exception
      ' Every other failure, including a server error or a timeout, is rethrown as
      ' ApplicationException with the method name in the message and the original as
      ' InnerException.
      Throw New ApplicationException("clsDbProductLevels.Delete: Error deleting data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Delete a (set of) <see cref="clsDbProductLevels"/> object(s) from the database.
  ''' </summary>
  ''' <param name="aspParams">Column name(s) and value(s) by which to search for the relevant row(s) to delete</param>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      ' Build a list of criteria
      Dim aryCriteria As New List(Of String)
      Dim strSQL As String

      ' Initialise our SQL Statement
      strSQL = "DELETE FROM [ProductLevels]"

      ' The following code uses an appropriate "Using" function to ensure
      ' correct disposal of objects when they go out of scope...
      Using cnDatabaseConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

        ' Open the connection
        cnDatabaseConnection.Open()

        ' Set up our list of criteria in parameterised format
        For Each prmParameter As SqlClient.SqlParameter In aspParams
          ' Each column name is taken from the parameter name, so every name must start with "@"
          ' and match a ProductLevels column. For example, "@fldProductCode" becomes
          ' "[fldProductCode] = @fldProductCode".
          If Not prmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
          aryCriteria.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
        Next

        ' With no parameters no WHERE clause is added, so the statement deletes every row in
        ' ProductLevels.
        If aryCriteria.Count > 0 Then
          ' Criteria are joined with AND in the order given. A name passed twice gives a
          ' repeated criterion and a repeated parameter name, which the server rejects.
          strSQL &= " WHERE " & Join(aryCriteria.ToArray, " AND ")
        End If

        ' Start the command
        Using cmdDatabaseCommand As New SqlClient.SqlCommand(strSQL, cnDatabaseConnection)

          cmdDatabaseCommand.CommandTimeout = 30

          ' Add the specified parameters to the SQL Command
          cmdDatabaseCommand.Parameters.AddRange(aspParams)

          ' Execute the SQL command
          cmdDatabaseCommand.ExecuteNonQuery()

        End Using

        ' Close the connection
        cnDatabaseConnection.Close()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Delete: Error deleting data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

#Region "Delete - Transaction Initiated"

#Region "Connection Initiated"

  ''' <summary>
  ''' Delete a <see cref="clsDbProductLevels"/> object from the database, as part of a database transaction which includes an ADO.NET SqlClient.SqlConnection object.
  ''' </summary>
  ''' <param name="scConnection">An ADO.NET <b>SqlClient.SqlConnection</b> object through which to perform this operation</param>
  ''' <param name="dtfldProductLevelsDate">Matches data in the <b>fldProductLevelsDate</b> column.</param>
  ''' <param name="strfldProductCode">Matches data in the <b>fldProductCode</b> column.</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                         ByVal dtfldProductLevelsDate As DateTime, _
                         ByVal strfldProductCode As String)

    ' scConnection must already be open and is left open. This overload gives the command no
    ' transaction, and SqlClient refuses to run such a command while a local transaction is
    ' pending on the connection.
    Try

      ' Initialise our SQL Statement
      Dim strSQL As String = "DELETE FROM [ProductLevels] WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"

      ' The following code uses an appropriate "Using" function to ensure
      ' correct disposal of objects when they go out of scope...
      ' Start the command object
      Using cmdDatabaseCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

        cmdDatabaseCommand.CommandTimeout = 30

        ' Update the parameters
        cmdDatabaseCommand.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
        cmdDatabaseCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

        ' Execute the SQL command
        cmdDatabaseCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Delete: Error deleting data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Delete a (set of) <see cref="clsDbProductLevels"/> object(s) from the database, as part of a database transaction which includes an ADO.NET SqlClient.SqlConnection object.
  ''' </summary>
  ''' <param name="scConnection">An ADO.NET <b>SqlClient.SqlConnection</b> object through which to perform this operation</param>
  ''' <param name="aspParams">Column name(s) and value(s) by which to search for the relevant row(s) to delete</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                         ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      ' Build a list of criteria
      Dim aryCriteria As New List(Of String)
      Dim strSQL As String

      ' Initialise our SQL Statement
      strSQL = "DELETE FROM [ProductLevels]"

      ' Set up our list of criteria in parameterised format
      For Each prmParameter As SqlClient.SqlParameter In aspParams
        ' The column name comes from the parameter name with its "@" trimmed, as in the overload
        ' without a connection.
        If Not prmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
        aryCriteria.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
      Next

      ' With no parameters no WHERE clause is added, so every row in ProductLevels is deleted.
      If aryCriteria.Count > 0 Then
        strSQL &= " WHERE " & Join(aryCriteria.ToArray, " AND ")
      End If

      ' The following code uses an appropriate "Using" function to ensure
      ' correct disposal of objects when they go out of scope...
      ' Start the command object
      Using cmdDatabaseCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

        cmdDatabaseCommand.CommandTimeout = 30

        ' Add the specified parameters to the SQL Command
        cmdDatabaseCommand.Parameters.AddRange(aspParams)

        ' Execute the SQL command
        cmdDatabaseCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Delete: Error deleting data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Sub


#End Region

#Region "Transaction Initiated"

  ''' <summary>
  ''' Delete a <see cref="clsDbProductLevels"/> object from the database, as part of a database transaction which includes an ADO.NET SqlClient.SqlTransaction object.
  ''' </summary>
  ''' <param name="scConnection">An ADO.NET <b>SqlClient.SqlConnection</b> object through which to perform this operation</param>
  ''' <param name="stTransaction">An ADO.NET <b>SqlClient.SqlTransaction</b> object, as part of which to perform this operation</param>
  ''' <param name="dtfldProductLevelsDate">Matches data in the <b>fldProductLevelsDate</b> column.</param>
  ''' <param name="strfldProductCode">Matches data in the <b>fldProductCode</b> column.</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                         ByVal stTransaction As SqlClient.SqlTransaction, _
                         ByVal dtfldProductLevelsDate As DateTime, _
                         ByVal strfldProductCode As String)

    ' stTransaction must belong to scConnection. The delete only becomes permanent when the
    ' caller commits, and a rollback restores the rows.
    Try

      ' Initialise our SQL Statement
      Dim strSQL As String = "DELETE FROM [ProductLevels] WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"

      ' The following code uses an appropriate "Using" function to ensure
      ' correct disposal of objects when they go out of scope...

      ' Start the command
      Using cmdDatabaseCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

        cmdDatabaseCommand.CommandTimeout = 30

        ' Update the parameters
        cmdDatabaseCommand.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
        cmdDatabaseCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

        ' Execute the SQL command
        cmdDatabaseCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Delete: Error deleting data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Delete a (set of) <see cref="clsDbProductLevels"/> object(s) from the database, as part of a database transaction which includes an ADO.NET SqlClient.SqlTransaction object.
  ''' </summary>
  ''' <param name="scConnection">An ADO.NET <b>SqlClient.SqlConnection</b> object through which to perform this operation</param>
  ''' <param name="stTransaction">An ADO.NET <b>SqlClient.SqlTransaction</b> object, as part of which to perform this operation</param>
  ''' <param name="aspParams">Column name(s) and value(s) by which to search for the relevant row(s) to delete</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                         ByVal stTransaction As SqlClient.SqlTransaction, _
                         ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      ' Build a list of criteria
      Dim aryCriteria As New List(Of String)
      Dim strSQL As String

      ' Initialise our SQL Statement
      strSQL = "DELETE FROM [ProductLevels]"

      ' Set up our list of criteria in parameterised format
      For Each prmParameter As SqlClient.SqlParameter In aspParams
        ' The column name comes from the parameter name with its "@" trimmed, as in the overload
        ' without a connection.
        If Not prmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
        aryCriteria.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
      Next

      ' With no parameters no WHERE clause is added, so every row in ProductLevels is deleted
      ' inside the transaction.
      If aryCriteria.Count > 0 Then
        strSQL &= " WHERE " & Join(aryCriteria.ToArray, " AND ")
      End If

      ' The following code uses an appropriate "Using" function to ensure
      ' correct disposal of objects when they go out of scope...
      ' Start the command object
      Using cmdDatabaseCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

        cmdDatabaseCommand.CommandTimeout = 30

        ' Add the specified parameters to the SQL Command
        cmdDatabaseCommand.Parameters.AddRange(aspParams)

        ' Execute the SQL command
        cmdDatabaseCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Delete: Error deleting data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

#End Region

#End Region

#Region "Lookups"

#Region "LookupDataRowFromTable & LookupDataTableFromTable"

  ''' <summary>
  ''' Lookup a specific row in the database, but instead of querying the database for it we filter the supplied data table.
  ''' </summary>
  ''' <returns>A clsDbProductLevels.clsDrProductLevels object from the database table</returns>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProductLevels, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductLevels

    ' Build a list of criteria
    Dim aryCriteria As New List(Of String)

    ' With no parameters the filter is empty and Select returns every row, so the first row of
    ' the table comes back. Nothing is returned when no row matches, and when several match only
    ' the first in Select order is returned.
    Try

      ' Set up the criteria with inline values, rather than parameters,
      ' as this is what is expected by the DataTable's Select method...
      For Each prmParameter As SqlClient.SqlParameter In aspParams

        If Not prmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)

        ' String is tested before IsNumeric so that a value like "123" stays a quoted string
        ' comparison. Single quotes are doubled for the filter syntax: "O'Neil" gives
        ' fldProductCode = 'O''Neil'. The column name is the parameter name without its first
        ' character, unbracketed.
        If TypeOf prmParameter.Value Is String Then
          aryCriteria.Add(prmParameter.ParameterName.Substring(1) & " = '" & CType(prmParameter.Value, String).Replace("'", "''") & "'")

        ElseIf TypeOf prmParameter.Value Is Boolean Then
          ' CStr gives True or False, which the filter syntax reads as Boolean literals.
          aryCriteria.Add(prmParameter.ParameterName.Substring(1) & " = " & CStr(CType(prmParameter.Value, Boolean)))

        ElseIf TypeOf prmParameter.Value Is DateTime Then
          aryCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, prmParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prmParameter.Value))

        ElseIf IsNumeric(prmParameter.Value) Then
          ' The invariant culture keeps a "." decimal point whatever the user's locale. For
          ' example, 12.5 gives fldProductLevelsQty = 12.5 rather than 12,5.
          aryCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, prmParameter.ParameterName.Substring(1) & " = {0}", prmParameter.Value))

        ElseIf TypeOf prmParameter.Value Is Guid Then
          aryCriteria.Add(prmParameter.ParameterName.Substring(1) & " = '" & prmParameter.Value.ToString & "'")

        Else
          ' A DBNull value stops here, so rows cannot be selected by a null column. A Nothing
          ' value fails on GetType and is wrapped by the catch below.
          Throw New ApplicationException("Cannot select by data type '" & prmParameter.Value.GetType.ToString & "' on field [" & prmParameter.ParameterName.Substring(1) & "]")

        End If

      Next

      ' Now create a DataRow array by filtering using the Select method of the data table.
      Dim dcfldProductLevels() As clsDrProductLevels = dtTable.Select(String.Join(" AND ", aryCriteria.ToArray))

      ' If there are no elements in the array, then nothing was found by this select statement so return nothing...
      If dcfldProductLevels Is Nothing OrElse dcfldProductLevels.Length = 0 Then Return Nothing

      ' Simply return the first element in the array...
      Return dcfldProductLevels(0)

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductLevels.LookupDataRowFromTable: Error filtering data in table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Lookup a set of rows in the database, but instead of querying the database for them we filter the supplied data table.
  ''' </summary>
  ''' <returns>A clsDtProductLevels containing the required information.</returns>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProductLevels, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLevels

    ' Build a list of criteria
    Dim aryCriteria As New List(Of String)

    Dim prmParameter As SqlClient.SqlParameter

    ' The filter follows the same rules as LookupDataRowFromTable. An empty parameter list
    ' copies every row, and no match gives an empty table, never Nothing.
    Try

      ' An object representing the database table.
      Dim dtNewTable As New clsDtProductLevels

      ' Set up the criteria with inline values, rather than parameters,
      ' as this is what is expected by the DataTable's Select method...
      For Each prmParameter In aspParams

        If Not prmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)

        If TypeOf prmParameter.Value Is String Then
          aryCriteria.Add(prmParameter.ParameterName.Substring(1) & " = '" & CType(prmParameter.Value, String).Replace("'", "''") & "'")

        ElseIf TypeOf prmParameter.Value Is Boolean Then
          aryCriteria.Add(prmParameter.ParameterName.Substring(1) & " = " & CStr(CType(prmParameter.Value, Boolean)))

        ElseIf TypeOf prmParameter.Value Is DateTime Then
          aryCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, prmParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prmParameter.Value))

        ElseIf IsNumeric(prmParameter.Value) Then
          aryCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, prmParameter.ParameterName.Substring(1) & " = {0}", prmParameter.Value))

        ElseIf TypeOf prmParameter.Value Is Guid Then
          aryCriteria.Add(prmParameter.ParameterName.Substring(1) & " = '" & prmParameter.Value.ToString & "'")

        Else
          Throw New ApplicationException("Cannot select by data type '" & prmParameter.Value.GetType.ToString & "' on field [" & prmParameter.ParameterName.Substring(1) & "]")

        End If

      Next

      ' Now create a DataRow array by filtering using the Select method of the data table.
      Dim aryDataRows() As clsDrProductLevels = dtTable.Select(String.Join(" AND ", aryCriteria.ToArray))

      If Not aryDataRows Is Nothing Then
        For Each drDataRow As clsDrProductLevels In aryDataRows
          ' ImportRow copies values and row state into the new table, so edits to the result
          ' leave the rows of dtTable unchanged.
          dtNewTable.ImportRow(drDataRow)
        Next
      End If

      Return dtNewTable

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductLevels.LookupDataTableFromTable: Error filtering data in table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#End Region

#Region "Parameters"

#Region "Col Parameters"

  ''' <summary>
  ''' Create a clsDbProductLevels.<b>fldProductLevelsDate</b> (SqlDbType.DateTime) SqlParameter object for this table's <b>fldProductLevelsDate</b> column.
  ''' </summary>
  ''' <param name="dtfldProductLevelsDate"> Matches data in the <b>fldProductLevelsDate</b> column.</param>
  ''' <returns>An SqlClient.SqlParameter object pertaining to this column and set to the required value</returns>
  Friend Shared Function ParamfldProductLevelsDate(ByVal dtfldProductLevelsDate As DateTime) As SqlClient.SqlParameter
    ' SQL datetime cannot hold DateTime.MinValue, so that value fails when the command runs.
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductLevelsDate", .SqlDbType = SqlDbType.DateTime, .Value = dtfldProductLevelsDate}
  End Function
  ''' <summary>
  ''' Create a clsDbProductLevels.<b>fldProductCode</b> (SqlDbType.VarChar) SqlParameter object for this table's <b>fldProductCode</b> column.
  ''' </summary>
  ''' <param name="strfldProductCode"> Matches data in the <b>fldProductCode</b> column.</param>
  ''' <returns>An SqlClient.SqlParameter object pertaining to this column and set to the required value</returns>
  Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductCode}
  End Function
  ''' <summary>
  ''' Create a <b>clsDbProductLevels</b>.<b>fldProductCode</b> (SqlDbType.VarChar) SqlParameter object for use in a 'LIKE' Where clause on the <b>fldProductCode</b> column.
  ''' </summary>
  ''' <param name="strfldProductCode"> Matches data in the <b>fldProductCode</b> column.</param>
  ''' <returns>An System.Data.SqlClient.SqlParameter object pertaining to this column and formatted for use with "LIKE" searches; set to the required value</returns>
  Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlClient.SqlParameter
    ' The code is wrapped in % for a contains match, and a literal %, _ or [ is escaped as [%],
    ' [_] or [[], so "5%" becomes "%5[%]%". The parameter has the same name as
    ' ParamfldProductCode, but the Delete and lookup methods here build "=" comparisons, so
    ' there the padded value is compared literally. A Nothing code throws on Replace.
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"}
  End Function
  ''' <summary>
  ''' Create a clsDbProductLevels.<b>fldProductLevelsQty</b> (SqlDbType.Money) SqlParameter object for this table's <b>fldProductLevelsQty</b> column.
  ''' </summary>
  ''' <param name="decfldProductLevelsQty"> Matches data in the <b>fldProductLevelsQty</b> column.</param>
  ''' <returns>An SqlClient.SqlParameter object pertaining to this column and set to the required value</returns>
  Friend Shared Function ParamfldProductLevelsQty(ByVal decfldProductLevelsQty As Decimal) As SqlClient.SqlParameter
    ' Money keeps four decimal places, so finer quantities do not survive a round trip.
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductLevelsQty", .SqlDbType = SqlDbType.Money, .Value = decfldProductLevelsQty}
  End Function
  ''' <summary>
  ''' Create a clsDbProductLevels.<b>fldProductLevelsWeight</b> (SqlDbType.Money) SqlParameter object for this table's <b>fldProductLevelsWeight</b> column.
  ''' </summary>
  ''' <param name="decfldProductLevelsWeight"> Matches data in the <b>fldProductLevelsWeight</b> column.</param>
  ''' <returns>An SqlClient.SqlParameter object pertaining to this column and set to the required value</returns>
  Friend Shared Function ParamfldProductLevelsWeight(ByVal decfldProductLevelsWeight As Decimal) As SqlClient.SqlParameter
    ' Money keeps four decimal places, so finer weights do not survive a round trip.
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductLevelsWeight", .SqlDbType = SqlDbType.Money, .Value = decfldProductLevelsWeight}
  End Function
  ''' <summary>
  ''' Create a clsDbProductLevels.<b>fldProductValue</b> (SqlDbType.Decimal) SqlParameter object for this table's <b>fldProductValue</b> column.
  ''' </summary>
  ''' <param name="decfldProductValue"> Matches data in the <b>fldProductValue</b> column.</param>
  ''' <returns>An SqlClient.SqlParameter object pertaining to this column and set to the required value</returns>
  Friend Shared Function ParamfldProductValue(ByVal decfldProductValue As Decimal?) As SqlClient.SqlParameter
    ' Nothing is sent as DBNull, in line with fldProductValue being the only nullable column.
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductValue", .SqlDbType = SqlDbType.Decimal, .Value = If(decfldProductValue.HasValue, CType(decfldProductValue, Object), DBNull.Value)}
  End Function

#End Region

#End Region

  ''' <summary>
  ''' A 'Data Table' object which represents the data returned from the <b>ProductLevels</b> table.
  ''' </summary>
  Friend Partial Class clsDtProductLevels
    Inherits TypedTableBase(Of clsDrProductLevels)

    Private m_dcfldProductLevelsDate As DataColumn
    Private m_dcfldProductCode As DataColumn
    Private m_dcfldProductLevelsQty As DataColumn
    Private m_dcfldProductLevelsWeight As DataColumn
    Private m_dcfldProductValue As DataColumn

    ''' <summary>
    ''' Create an instance of a 'Data Table' object which represents the data returned from the <b>ProductLevels</b> table.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      TableName = "ProductLevels"
      ' BeginInit and EndInit bracket column creation, so the table is only fully initialised
      ' after all five columns are added.
      BeginInit()
      InitClass()
      EndInit()
    End Sub

    ''' <summary>
    ''' Only table-level settings that differ from the source table's DataSet are copied, and
    ''' table.DataSet must not be Nothing. No columns are created and InitClass is not run, so the
    ''' column properties return Nothing until InitVars is called once columns exist.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New()
      TableName = table.TableName
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
        CaseSensitive = table.CaseSensitive
      End If
      If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
        Locale = table.Locale
      End If
      If (table.Namespace <> table.DataSet.Namespace) Then
        [Namespace] = table.Namespace
      End If
      Prefix = table.Prefix
      MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>
    ''' The base constructor restores the columns from the serialized data, and InitVars then
    ''' rebinds the column fields to them by name.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      InitVars()
    End Sub

    Public ReadOnly Property fldProductLevelsDateColumn() As DataColumn
      Get
        Return m_dcfldProductLevelsDate
      End Get
    End Property

    Public ReadOnly Property fldProductCodeColumn() As DataColumn
      Get
        Return m_dcfldProductCode
      End Get
    End Property

    Public ReadOnly Property fldProductLevelsQtyColumn() As DataColumn
      Get
        Return m_dcfldProductLevelsQty
      End Get
    End Property

    Public ReadOnly Property fldProductLevelsWeightColumn() As DataColumn
      Get
        Return m_dcfldProductLevelsWeight
      End Get
    End Property

    Public ReadOnly Property fldProductValueColumn() As DataColumn
      Get
        Return m_dcfldProductValue
      End Get
    End Property

    Public ReadOnly Property Count() As Integer
      Get
        Return Rows.Count
      End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrProductLevels
      Get
        Return CType(Rows(index), clsDrProductLevels)
      End Get
    End Property

    Public Event ProductLevelsRowChanging As ProductLevelsRowChangeEventHandler
    Public Event ProductLevelsRowChanged As ProductLevelsRowChangeEventHandler
    Public Event ProductLevelsRowDeleting As ProductLevelsRowChangeEventHandler
    Public Event ProductLevelsRowDeleted As ProductLevelsRowChangeEventHandler

    Public Overloads Sub AddProductLevelsRow(ByVal row As clsDrProductLevels)
      Rows.Add(row)
    End Sub

    ''' <summary>
    ''' This overload takes a plain Decimal, so it cannot leave fldProductValue null even though
    ''' the column allows it.
    ''' </summary>
    Public Overloads Function AddProductLevelsRow(ByVal fldProductLevelsDate As System.DateTime, _
                                                  ByVal fldProductCode As String, _
                                                  ByVal fldProductLevelsQty As Decimal, _
                                                  ByVal fldProductLevelsWeight As Decimal, _
                                                  ByVal fldProductValue As Decimal) As clsDrProductLevels
      Dim rowProductLevelsRow As clsDrProductLevels = (CType(NewRow, clsDrProductLevels))
      ' Values are assigned by position and must follow the column order set in InitClass: date,
      ' code, quantity, weight, value.
      Dim columnValuesArray() As Object = New Object() {fldProductLevelsDate, fldProductCode, fldProductLevelsQty, fldProductLevelsWeight, fldProductValue}
      rowProductLevelsRow.ItemArray = columnValuesArray
      Rows.Add(rowProductLevelsRow)
      Return rowProductLevelsRow
    End Function

    Public Overrides Function Clone() As DataTable
      Dim cln As clsDtProductLevels = CType(MyBase.Clone, clsDtProductLevels)
      ' The column fields are rebound by name to the columns the clone actually holds.
      cln.InitVars()
      Return cln
    End Function

    Protected Overrides Function CreateInstance() As DataTable
      Return New clsDtProductLevels
    End Function

    Friend Sub InitVars()
      ' Columns(name) gives Nothing for a missing name, so a table lacking one of these columns
      ' leaves that property Nothing instead of failing here.
      m_dcfldProductLevelsDate = Columns(FieldNamefldProductLevelsDate)
      m_dcfldProductCode = Columns(FieldNamefldProductCode)
      m_dcfldProductLevelsQty = Columns(FieldNamefldProductLevelsQty)
      m_dcfldProductLevelsWeight = Columns(FieldNamefldProductLevelsWeight)
      m_dcfldProductValue = Columns(FieldNamefldProductValue)
    End Sub

    Private Sub InitClass()
      m_dcfldProductLevelsDate = New DataColumn(FieldNamefldProductLevelsDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
      ' Only fldProductValue allows nulls. A row missing any of the other four values is
      ' rejected when added.
      m_dcfldProductLevelsDate.AllowDBNull = False
      Columns.Add(m_dcfldProductLevelsDate)
      m_dcfldProductCode = New DataColumn(FieldNamefldProductCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
      m_dcfldProductCode.AllowDBNull = False
      Columns.Add(m_dcfldProductCode)
      m_dcfldProductLevelsQty = New DataColumn(FieldNamefldProductLevelsQty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
      m_dcfldProductLevelsQty.AllowDBNull = False
      Columns.Add(m_dcfldProductLevelsQty)
      m_dcfldProductLevelsWeight = New DataColumn(FieldNamefldProductLevelsWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
      m_dcfldProductLevelsWeight.AllowDBNull = False
      Columns.Add(m_dcfldProductLevelsWeight)
      m_dcfldProductValue = New DataColumn(FieldNamefldProductValue, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
      m_dcfldProductValue.AllowDBNull = True
      Columns.Add(m_dcfldProductValue)
    End Sub

  End Class

End Class
