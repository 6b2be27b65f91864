Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductRetail

#Region "Operations"
#Region "Delete"
  ''' <summary>
  ''' Deletes a matching row/s from the ProductRetail table in the database.
  ''' </summary>
  ''' <param name="aspParams">Any number of parameters to look for in the table.
  ''' You must supply at least one, however.</param>
  ''' <remarks>The parameter name must equal the field name in the database.</remarks>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
    ' Opens and closes its own connection. Each parameter becomes an AND-ed equality test, so a
    ' row is removed only when every given field matches. With no parameters there is no WHERE
    ' clause, and every row in ProductRetail is deleted.
    Try
      Dim sbSQL As String
      Dim spParam As SqlParameter
      Dim lst As New List(Of String)

      ' T-SQL statement
      sbSQL = "DELETE FROM [ProductRetail]"

      ' Parse through all the parameters
      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        ' The connection is opened before the parameter names are checked, so a bad name still
        ' opens it. The Using block then disposes it.
        scConnection.Open()

        For Each spParam In aspParams
          ' The leading '@' is required because the column name is taken from the parameter name
          ' with the '@' removed. The ApplicationException thrown here is caught below and wrapped
          ' again, so its text gets the Delete prefix.
          If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          ' For example, "@fldProductRetailLevel" gives "[fldProductRetailLevel] =
          ' @fldProductRetailLevel". A parameter holding DBNull gives "= NULL", which matches no
          ' row under the default ANSI_NULLS setting.
          lst.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next
        ' Add all arguments to WHERE clause in DELETE statement
        If lst.Count > 0 Then sbSQL &= " WHERE " & Join(lst.ToArray, " AND ")

        ' create command, add parameters, and execute
        Using _
          scCommand As SqlCommand = _
              New SqlCommand(sbSQL, scConnection)
          ' 30 seconds, the same as the SqlCommand default.
          scCommand.CommandTimeout = 30
          ' The caller's SqlParameter objects are added themselves, not copies. ADO.NET lets a
          ' parameter belong to only one command's collection at a time.
          scCommand.Parameters.AddRange(aspParams)

          ' The affected-row count is discarded, so callers cannot tell whether anything matched.
          scCommand.ExecuteNonQuery()
        End Using

        ' close the connection
        scConnection.Close()
      End Using ' dispose of connection

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown as is so a thread abort is not wrapped in an ApplicationException like other
      ' errors.
      Throw

    Catch ex As Exception
      ' Pass the exception to the caller
      Throw New ApplicationException( _
          "clsDbProductRetail.Delete: Error deleting data from table ""ProductRetail"": " & _
              ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Deletes a single row from the ProductRetail table in the database.
  ''' </summary>
  ''' <param name="scConnection">An open SQL connection to use for deleting the data.</param>
  ''' <param name="lngfldProductRetailCompanyID">The value to look for in the record to be deleted.</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
      ByVal lngfldProductRetailCompanyID As Long)

    ' The caller owns the connection, and it must already be open; it is left open here. No
    ' transaction is attached, so SqlClient refuses to run this if the connection has a pending
    ' local transaction. Every row with this company ID is removed, whatever its level.
    Try
      Dim sbSQL As String

      ' T-SQL statement
      sbSQL = "DELETE FROM [ProductRetail] " & _
          "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

      ' create command
      Using _
        scCommand As SqlCommand = _
          New SqlCommand(sbSQL, scConnection)
        scCommand.CommandTimeout = 30

        ' define parameters
        scCommand.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

        ' execute
        scCommand.ExecuteNonQuery()
      End Using     ' dispose of command

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' Pass the exception to the caller
      Throw New ApplicationException( _
          "clsDbProductRetail.Delete: Error deleting data from table ""ProductRetail"": " & _
              ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Deletes a matching row/s from the ProductRetail table in the database.
  ''' </summary>
  ''' <param name="aspParams">Any number of parameters to look for in the table.
  ''' You must supply at least one, however.</param>
  ''' <param name="scConnection">An open SQL connection to use for deleting the data.</param>
  ''' <remarks>The parameter name must equal the field name in the database.</remarks>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter)
    ' Same rules as the self-connecting overload, but on the caller's open connection, which is
    ' not closed here. Empty parameters also delete every row.
    Try
      Dim sbSQL As String
      Dim spParam As SqlParameter
      Dim lst As New List(Of String)

      ' T-SQL statement
      sbSQL = "DELETE FROM [ProductRetail]"

      ' Parse through all the parameters
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lst.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' Add all arguments to WHERE clause in DELETE statement
      If lst.Count > 0 Then sbSQL &= " WHERE " & Join(lst.ToArray, " AND ")

      ' create command, add parameters, and execute
      Using _
        scCommand As SqlCommand = _
            New SqlCommand(sbSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      ' Pass the exception to the caller
      Throw New ApplicationException( _
          "clsDbProductRetail.Delete: Error deleting data from table ""ProductRetail"": " & _
              ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Deletes a single row from the ProductRetail table in the database.
  ''' </summary>
  ''' <param name="scConnection">An open SQL connection to use for deleting the data.</param>
  ''' <param name="stTransaction">An active database transaction.</param>
  ''' <param name="lngfldProductRetailCompanyID">The value to look for in the record to be deleted.</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngfldProductRetailCompanyID As Long)

    ' The transaction must belong to scConnection, and commit or rollback is left to the caller. A
    ' failure here is rethrown without rolling anything back. Every row with this company ID is
    ' removed.
    Try
      Dim sbSQL As String

      ' T-SQL statement
      sbSQL = "DELETE FROM [ProductRetail] " & _
          "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

      ' create command. Use the existing connection and transaction
      Using _
        scCommand As SqlCommand = _
          New SqlCommand(sbSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' define parameters
        scCommand.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

        ' execute
        scCommand.ExecuteNonQuery()
      End Using     ' dispose of command

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' Pass the exception to the caller
      Throw New ApplicationException( _
          "clsDbProductRetail.Delete: Error deleting data from table ""ProductRetail"": " & _
              ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Deletes a matching row/s from the ProductRetail table in the database.
  ''' </summary>
  ''' <param name="aspParams">Any number of parameters to look for in the table.
  ''' You must supply at least one, however.</param>
  ''' <param name="scConnection">An open SQL connection to use for deleting the data.</param>
  ''' <param name="stTransaction">An active database transaction.</param>
  ''' <remarks>The parameter name must equal the field name in the database.</remarks>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)
    ' Runs inside the caller's transaction, so the delete only becomes permanent if the caller
    ' commits. Empty parameters delete every row.
    Try
      Dim sbSQL As String
      Dim spParam As SqlParameter
      Dim lst As New List(Of String)

      ' T-SQL statement
      sbSQL = "DELETE FROM [ProductRetail]"

      ' Parse through all the parameters
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lst.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' Add all arguments to WHERE clause in DELETE statement
      If lst.Count > 0 Then sbSQL &= " WHERE " & Join(lst.ToArray, " AND ")

      ' create command, add parameters, and execute
      Using _
        scCommand As SqlCommand = _
            New SqlCommand(sbSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' The parameters join this command, so the same SqlParameter objects cannot be added to
        ' another command afterwards.
        scCommand.Parameters.AddRange(aspParams)

        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' Pass the exception to the caller
      Throw New ApplicationException( _
          "clsDbProductRetail.Delete: Error deleting data from table ""ProductRetail"": " & _
              ex.Message, ex)

    End Try
  End Sub
#End Region

#Region "Lookups"
  ''' <summary>
  ''' Finds the first row in the given DataTable that matches the supplied parameters.
  ''' </summary>
  ''' <param name="dtTable">The DataTable to search.</param>
  ''' <param name="aspParams">The primary key of the record(s) you want to find
  '''     the datarow for. One parameter unless you have a compound key.</param>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProductRetail, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDrProductRetail
    ' Builds a DataTable.Select filter expression, not T-SQL, and runs it against rows already in
    ' memory. With no parameters the filter is empty, which selects all rows, so the first row of
    ' the table is returned. Only the first match is returned; any further matches are ignored.
    ' Nothing is returned when no row matches.
    Dim lst As List(Of String)

    ' Each item of the select criteria is stored as a separate line in an
    '    list of Strings
    lst = New List(Of String)
    Try
      Dim spParam As SqlParameter
      Dim drs As clsDrProductRetail()

      ' Each SqlParameter is an item in the parameters
      For Each spParam In aspParams
        ' The name minus its first character is used as the column name, so it must start with
        ' '@'.
        If Not spParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Construct each line of select criteria
        If TypeOf spParam.Value Is String Then
          ' Strings are tested before IsNumeric so that text such as "123" stays a quoted string.
          ' Quotes are doubled, so O'Neil becomes 'O''Neil'.
          lst.Add(spParam.ParameterName.Substring(1) & " = '" & _
              CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' CStr gives "True" or "False", which the filter syntax accepts as Boolean literals.
          lst.Add(spParam.ParameterName.Substring(1) & " = " & _
              CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is Date Then
          lst.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
              spParam.ParameterName.Substring(1) & _
              " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' Invariant formatting keeps the decimal point a dot whatever the user's culture, so 2.5
          ' is written as "2.5", not "2,5".
          lst.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
              spParam.ParameterName.Substring(1) & _
              " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          lst.Add(spParam.ParameterName.Substring(1) & " = '" & _
              spParam.Value.ToString & "'")
        Else
          ' A parameter holding DBNull, as the nullable generators below produce, lands here, so
          ' null fields cannot be matched this way. A Value of Nothing fails on GetType and is
          ' wrapped as well.
          Throw New ApplicationException( _
              "Cannot select by data type '" & spParam.Value.GetType.ToString & _
                  "' on field [" & _
                  spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      ' Retrieve matching rows from table
      drs = DirectCast(dtTable.Select(String.Join(" AND ", lst.ToArray())), _
          clsDrProductRetail())

      ' Check to make sure we got a row back
      If drs Is Nothing OrElse drs.Length = 0 Then Return Nothing

      ' Return the row
      Return drs(0)

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' Pass the exception to the caller
      Throw New ApplicationException( _
          "clsDbProductRetail.LookupDataRowFromTable: Error filtering data in table ""ProductRetail"": " & _
              ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Gets a subset of the given DataTable that matches the supplied parameters.
  ''' </summary>
  ''' <param name="dtTable">The DataTable to search.</param>
  ''' <param name="aspParams">The value to search for in the given field.</param>
  ''' <returns>A dtProductRetail filled with any rows matching the supplied paramters.</returns>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProductRetail, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetail
    ' Each item of the select criteria is stored as a separate line in an
    '    list of Strings
    Dim lst As New List(Of String)
    Dim spParam As SqlParameter
    Dim drs As clsDrProductRetail()
    Dim drProductRetail As clsDrProductRetail
    Dim dtProductRetail As clsDtProductRetail

    Try
      ' A fresh typed table. Matching rows are copied into it, so changes to the result do not
      ' affect dtTable.
      dtProductRetail = New clsDtProductRetail

      ' Each SqlParameter is an item in the parameters
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Construct each line of select criteria
        If TypeOf spParam.Value Is String Then
          lst.Add(spParam.ParameterName.Substring(1) & " = '" & _
              CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          lst.Add(spParam.ParameterName.Substring(1) & " = " & _
              CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is Date Then
          lst.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
              spParam.ParameterName.Substring(1) & _
              " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          lst.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
              spParam.ParameterName.Substring(1) & _
              " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          lst.Add(spParam.ParameterName.Substring(1) & " = '" & _
              spParam.Value.ToString & "'")
        Else
          Throw New ApplicationException( _
              "Cannot select by data type '" & spParam.Value.GetType.ToString & _
                  "' on field [" & _
                  spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      ' Retrieve matching rows from table
      drs = DirectCast(dtTable.Select(String.Join(" AND ", lst.ToArray())), _
          clsDrProductRetail())

      ' Make sure we got a row back
      If drs IsNot Nothing Then
        ' Add each row to the new table
        For Each drProductRetail In drs
          ' ImportRow keeps each row's RowState and original values, so an Added or Modified row
          ' stays so in the copy.
          dtProductRetail.ImportRow(drProductRetail)
        Next
      End If

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' Pass the exception to the caller
      Throw New ApplicationException( _
          "clsDbProductRetail.LookupDataTableFromTable: Error filtering data in table ""ProductRetail"": " & _
              ex.Message, ex)

    End Try

    ' Only reached without an error. When nothing matches, this is an empty table, never Nothing.
    Return dtProductRetail
  End Function
#End Region

#Region "SqlParam generators"
  ''' <summary>
  ''' Gets a SqlParameter that contains a value for the fldProductRetailCompanyID
  ''' field. This parameter is initialized with the passed-in value.
  ''' </summary>
  ''' <param name="lngfldProductRetailCompanyID">The value to use for the generated parameter.</param>
  Friend Shared Function ParamfldProductRetailCompanyID(ByVal lngfldProductRetailCompanyID As Long) As SqlParameter
    ' BigInt matches the Int64 column type, and the name equals the field name as Delete and the
    ' lookups require.
    Return New SqlParameter With {.ParameterName = "@fldProductRetailCompanyID", _
        .SqlDbType = SqlDbType.BigInt, .Value = lngfldProductRetailCompanyID}
  End Function

  ''' <summary>
  ''' Gets a SqlParameter that contains a value for the fldProductRetailLevel
  ''' field. This parameter is initialized with the passed-in value.
  ''' </summary>
  ''' <param name="intfldProductRetailLevel">The value to use for the generated parameter.</param>
  Friend Shared Function ParamfldProductRetailLevel(ByVal intfldProductRetailLevel As Int32) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@fldProductRetailLevel", _
        .SqlDbType = SqlDbType.Int, .Value = intfldProductRetailLevel}
  End Function

  ''' <summary>
  ''' Gets a SqlParameter that contains a value for the ProductRetailMargin
  ''' field. This parameter is initialized with the passed-in value.
  ''' </summary>
  ''' <param name="decProductRetailMargin">The value to use for the generated parameter.</param>
  Friend Shared Function ParamProductRetailMargin(ByVal decProductRetailMargin As System.Nullable(Of Decimal)) As SqlParameter
    Dim sp As New SqlParameter
    sp.ParameterName = "@ProductRetailMargin"
    sp.SqlDbType = SqlDbType.Decimal
    ' DBNull.Value is sent rather than Nothing, because a parameter whose Value is Nothing is
    ' treated as not supplied at all instead of as SQL NULL.
    If Not decProductRetailMargin.HasValue Then
      sp.Value = DBNull.Value
    Else
      ' A Nullable with a value boxes to its plain Decimal.
      sp.Value = decProductRetailMargin
    End If
    Return sp
  End Function

  ''' <summary>
  ''' Gets a SqlParameter that contains a value for the ProductRetailGroup
  ''' field. This parameter is initialized with the passed-in value.
  ''' </summary>
  ''' <param name="guidProductRetailGroup">The value to use for the generated parameter.</param>
  Friend Shared Function ParamProductRetailGroup(ByVal guidProductRetailGroup As System.Nullable(Of System.Guid)) As SqlParameter
    Dim sp As New SqlParameter
    sp.ParameterName = "@ProductRetailGroup"
    sp.SqlDbType = SqlDbType.UniqueIdentifier
    ' Same null handling as the margin parameter.
    If Not guidProductRetailGroup.HasValue Then
      sp.Value = DBNull.Value
    Else
      sp.Value = guidProductRetailGroup
    End If
    Return sp
  End Function

#End Region

#End Region

#Region "Classes"

#Region "dtProductRetail"
  ''' <summary>
  ''' This class represents the table that holds data as retrieved and updated from the ProductRetail table
  ''' in the database.
  ''' </summary>
  Partial Friend Class clsDtProductRetail : Inherits TypedTableBase(Of clsDrProductRetail)

    ''' <summary>
    ''' Cached references to the columns; they must be rebound by InitVars whenever the column
    ''' objects are rebuilt.
    ''' </summary>
    Private m_dcfldProductRetailCompanyID As DataColumn
    Private m_dcfldProductRetailLevel As DataColumn
    Private m_dcProductRetailMargin As DataColumn
    Private m_dcProductRetailGroup As DataColumn

    ''' <summary>
    ''' The column that references the RDB BIGINT field fldProductRetailCompanyID.
    ''' Allows Nulls: False
    ''' </summary>
    ''' <remarks>
    ''' This column should be referenced by the ProductRetailCompanyID
    ''' property of the strongly-typed datarows that are contained in this datatable.
    ''' </remarks>
    Public ReadOnly Property fldProductRetailCompanyIDColumn() As DataColumn
      Get
        Return m_dcfldProductRetailCompanyID
      End Get
    End Property
    ''' <summary>
    ''' The column that references the RDB INT field fldProductRetailLevel.
    ''' Allows Nulls: False
    ''' </summary>
    ''' <remarks>
    ''' This column should be referenced by the ProductRetailLevel
    ''' property of the strongly-typed datarows that are contained in this datatable.
    ''' </remarks>
    Public ReadOnly Property fldProductRetailLevelColumn() As DataColumn
      Get
        Return m_dcfldProductRetailLevel
      End Get
    End Property
    ''' <summary>
    ''' The column that references the RDB NUMERIC field ProductRetailMargin.
    ''' Allows Nulls: True
    ''' </summary>
    ''' <remarks>
    ''' This column should be referenced by the ProductRetailMargin
    ''' property of the strongly-typed datarows that are contained in this datatable.
    ''' </remarks>
    Public ReadOnly Property ProductRetailMarginColumn() As DataColumn
      Get
        Return m_dcProductRetailMargin
      End Get
    End Property
    ''' <summary>
    ''' The column that references the RDB UNIQUEIDENTIFIER field ProductRetailGroup.
    ''' Allows Nulls: True
    ''' </summary>
    ''' <remarks>
    ''' This column should be referenced by the ProductRetailGroup
    ''' property of the strongly-typed datarows that are contained in this datatable.
    ''' </remarks>
    Public ReadOnly Property ProductRetailGroupColumn() As DataColumn
      Get
        Return m_dcProductRetailGroup
      End Get
    End Property

    ''' <summary>
    ''' Gets the number of ProductRetail rows contained in this datatable.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
      Get
        Return Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' Gets a datarow at the given index.
    ''' </summary>
    ''' <param name="index">The index of the row to retrieve.</param>
    Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrProductRetail
      Get
        Return DirectCast(Me.Rows(index), clsDrProductRetail)
      End Get
    End Property

#Region "ProductRetailRowChanging event"
    ''' <summary>
    ''' Raised when a <see cref="clsDrProductRetail"/> is changing 
    ''' in the <see cref="clsDtProductRetail"/>.
    ''' </summary>
    Public Event ProductRetailRowChanging As ProductRetailRowChangeEventHandler

#End Region

#Region "ProductRetailRowChanged event"
    ''' <summary>
    ''' Raised when a <see cref="clsDrProductRetail"/> has been changed 
    ''' successfully in the <see cref="clsDtProductRetail"/>.
    ''' </summary>
    Public Event ProductRetailRowChanged As ProductRetailRowChangeEventHandler

#End Region

#Region "ProductRetailRowDeleting event"
    ''' <summary>
    ''' Raised when a <see cref="clsDrProductRetail"/> is being deleted 
    ''' from the <see cref="clsDtProductRetail"/>.
    ''' </summary>
    Public Event ProductRetailRowDeleting As ProductRetailRowChangeEventHandler
#End Region

#Region "ProductRetailRowDeleted event"
    ''' <summary>
    ''' Raised when a <see cref="clsDrProductRetail"/> has been deleted 
    ''' from the <see cref="clsDtProductRetail"/>.
    ''' </summary>
    Public Event ProductRetailRowDeleted As ProductRetailRowChangeEventHandler
#End Region

    ''' <summary>
    ''' Instantiates a new, empty datatable.
    ''' </summary>
    Public Sub New()
      ' TableName is set before the columns are built. BeginInit and EndInit group the column
      ' setup into one initialization.
      TableName = "ProductRetail"
      BeginInit()
      InitClass()
      EndInit()
    End Sub

    ''' <summary>
    ''' Instantiates a new datatable from an existing one.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      TableName = table.TableName
      ' The source table must belong to a DataSet, since its settings are read here. Settings are
      ' copied only where they differ from that DataSet, so inherited values stay inherited.
      If table.CaseSensitive <> table.DataSet.CaseSensitive Then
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
    ''' Serialization constructor 
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
        ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      ' The base constructor restores the columns from the stream, but not these fields, so they
      ' are looked up again by name.
      InitVars()
    End Sub

    ''' <summary>
    ''' Populates internal column values that refer to the actual DataColumn objects.
    ''' </summary>
    Friend Sub InitVars()
      ' Initialize column objects.
      m_dcfldProductRetailCompanyID = Columns(FieldNamefldProductRetailCompanyID)
      ' A name not in Columns yields Nothing rather than an exception, so a missing column only
      ' shows when the field is used.
      m_dcfldProductRetailLevel = Columns(FieldNamefldProductRetailLevel)
      m_dcProductRetailMargin = Columns(FieldNameProductRetailMargin)
      m_dcProductRetailGroup = Columns(FieldNameProductRetailGroup)
    End Sub

    ''' <summary>
    ''' Instantiates and registers all the columns for this datatable.
    ''' </summary>
    Private Sub InitClass()
      ' Instantiate the columns
      m_dcfldProductRetailCompanyID = _
          New DataColumn(FieldNamefldProductRetailCompanyID, GetType(Int64), Nothing, MappingType.Element)
      ' Rows.Add of a row with no company ID throws NoNullAllowedException.
      m_dcfldProductRetailCompanyID.AllowDBNull = False
      ' The order the columns are added sets their ItemArray positions: company ID, level, margin,
      ' group.
      Columns.Add(m_dcfldProductRetailCompanyID)
      m_dcfldProductRetailLevel = _
          New DataColumn(FieldNamefldProductRetailLevel, GetType(Int32), Nothing, MappingType.Element)
      m_dcfldProductRetailLevel.AllowDBNull = False
      Columns.Add(m_dcfldProductRetailLevel)
      m_dcProductRetailMargin = _
          New DataColumn(FieldNameProductRetailMargin, GetType(Decimal), Nothing, MappingType.Element)
      m_dcProductRetailMargin.AllowDBNull = True
      Columns.Add(m_dcProductRetailMargin)
      m_dcProductRetailGroup = _
          New DataColumn(FieldNameProductRetailGroup, GetType(Guid), Nothing, MappingType.Element)
      m_dcProductRetailGroup.AllowDBNull = True
      Columns.Add(m_dcProductRetailGroup)
    End Sub

    ''' <summary>
    ''' Creates a new strongly-typed datarow for this datatable.
    ''' </summary>
    Public Function NewProductRetailRow() As clsDrProductRetail
      ' The row is created detached; it joins the table only through AddProductRetailRow or
      ' Rows.Add.
      Return DirectCast(NewRow(), clsDrProductRetail)
    End Function

    ''' <summary>
    ''' Called by the base DataTable class when a new datarow is created. 
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder( _
        ByVal builder As DataRowBuilder) As DataRow

      ' Every row the table creates is a clsDrProductRetail, which the casts in the row events
      ' rely on.
      Return New clsDrProductRetail(builder)
    End Function

    ''' <summary>
    ''' Returns the type for the datarow contained in this table.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
      ' DataTable uses this type when it creates row arrays such as the result of Select, so the
      ' DirectCast to clsDrProductRetail() in the lookups depends on it.
      Return GetType(clsDrProductRetail)
    End Function

#Region "Events"

    ''' <summary>
    ''' Called when a datarow in this table is changed successfully.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      ' Checking the event's backing field skips building the event arguments when no handler is
      ' attached.
      If ProductRetailRowChangedEvent IsNot Nothing Then
        RaiseEvent ProductRetailRowChanged(Me, New clsDtProductRetailRowChangeEventArgs(CType(e.Row, clsDrProductRetail), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Called when a datarow in this table is changing.
    ''' </summary>
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If ProductRetailRowChangingEvent IsNot Nothing Then
        RaiseEvent ProductRetailRowChanging(Me, New clsDtProductRetailRowChangeEventArgs(CType(e.Row, clsDrProductRetail), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Called when a datarow in this table is deleted successfully.
    ''' </summary>
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If ProductRetailRowDeletedEvent IsNot Nothing Then
        ' Handlers receive a row already marked deleted; reading its current field values raises
        ' DeletedRowInaccessibleException.
        RaiseEvent ProductRetailRowDeleted(Me, New clsDtProductRetailRowChangeEventArgs(CType(e.Row, clsDrProductRetail), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Called when a datarow in this table is being deleted 
    ''' </summary>
    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If ProductRetailRowDeletingEvent IsNot Nothing Then
        RaiseEvent ProductRetailRowDeleting(Me, New clsDtProductRetailRowChangeEventArgs(CType(e.Row, clsDrProductRetail), e.Action))
      End If
    End Sub

#End Region

    ''' <summary>
    ''' Removes a datarow from this datatable.
    ''' </summary>
    ''' <param name="row">The <see cref="clsDrProductRetail"/> to remove from the table.</param>
    Public Sub RemoveProductRetailRow(ByVal row As clsDrProductRetail)
      ' Rows.Remove drops the row outright instead of marking it deleted, so no database delete is
      ' tracked for it.
      Rows.Remove(row)
    End Sub

    ''' <summary>
    ''' Adds an existing datarow to this datatable.
    ''' </summary>
    ''' <param name="row">The <see cref="clsDrProductRetail"/> to add.</param>
    Public Sub AddProductRetailRow(ByVal row As clsDrProductRetail)
      ' The row must be detached and come from this table's NewProductRetailRow. Both non-null
      ' fields must be set first.
      Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Creates a new datarow, initializes it with the passed-in parameters, and
    ''' adds it to this datatable.
    ''' </summary>
    ''' <param name="fldProductRetailCompanyID">The initial value for the
    ''' fldProductRetailCompanyID field in the database.</param>
    ''' <param name="fldProductRetailLevel">The initial value for the
    ''' fldProductRetailLevel field in the database.</param>
    ''' <param name="ProductRetailMargin">The initial value for the
    ''' ProductRetailMargin field in the database.</param>
    ''' <param name="ProductRetailGroup">The initial value for the
    ''' ProductRetailGroup field in the database.</param>
    Public Function AddProductRetailRow(ByVal fldProductRetailCompanyID As Int64, _
        ByVal fldProductRetailLevel As Int32, _
        ByVal ProductRetailMargin As Decimal, _
        ByVal ProductRetailGroup As Guid) As clsDrProductRetail
      Dim drProductRetail As clsDrProductRetail = DirectCast(NewRow, clsDrProductRetail)
      ' The values must follow the column order set in InitClass. Margin and group are
      ' non-nullable here, so this overload never stores null in them.
      Dim columnValuesArray() As Object = New Object() {fldProductRetailCompanyID, fldProductRetailLevel, ProductRetailMargin, ProductRetailGroup}
      drProductRetail.ItemArray = columnValuesArray
      Rows.Add(drProductRetail)
      Return drProductRetail
    End Function

    ''' <summary>
    ''' Clones the data structure of this datatable.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
      Dim Table As clsDtProductRetail
      Table = DirectCast(MyBase.Clone, clsDtProductRetail)
      ' The fields are looked up again by name so they refer to the clone's columns and not to
      ' another table's.
      Table.InitVars()
      Return Table
    End Function

    ''' <summary>
    ''' Creates a new instance of this datatable type.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
      ' The base DataTable uses this when cloning or copying, so clones are clsDtProductRetail and
      ' the DirectCast in Clone succeeds.
      Return New clsDtProductRetail()
    End Function

  End Class

#End Region

#End Region
End Class
