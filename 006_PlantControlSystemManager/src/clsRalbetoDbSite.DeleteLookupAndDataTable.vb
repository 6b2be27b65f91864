' Reads, deletes and filters rows of the SQL Server table Site, and supplies a typed DataTable for
' it. Fill loads one site by SiteID into a DataSet table named "Site". The Delete overloads remove
' rows by SiteID, or by an AND of column = value tests built from SqlParameters, using a new
' connection, the caller's connection, or the caller's connection and transaction. The Param and
' LikeParam helpers build those parameters, named "@" plus the column name; Delete and the two
' in-memory lookups derive the column from that name and apply it to the database or to an already
' filled clsRalbetoDtSite. Every method wraps failures in an ApplicationException that names the
' method, except ThreadAbortException, which is rethrown unchanged.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsRalbetoDbSite

  ''' <summary>
  ''' Adds the matching row to the DataSet table "Site", creating that table if the DataSet lacks
  ''' it; no match adds nothing and raises no error. scConnection must be open because stTransaction
  ''' is used, and SqlCommand rejects a transaction that belongs to another connection.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSiteID As Integer)
    Try
      Dim strSql As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site] WHERE [SiteID] = @SiteID"
      Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
        cmd.CommandTimeout = 15
        cmd.Parameters.AddWithValue("@SiteID", intSiteID)
        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "Site")
        End Using
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      ' Rethrowing here keeps a thread abort from being wrapped by the general handler below.
      Throw
    Catch ex As Exception
      ' The original exception stays as InnerException, so callers can still inspect the SQL
      ' error.
      Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Runs on its own connection from modGlobals.Connection.RalbetoConnectionString, so it cannot
  ''' join a caller's transaction. A SiteID with no row deletes nothing, and the affected-row count
  ''' is discarded.
  ''' </summary>
  Friend Shared Sub Delete(ByVal intSiteID As Integer)
    Try
      Dim strSql As String = "DELETE FROM [Site] WHERE [SiteID] = @SiteID"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmd As New SqlCommand(strSql, scConnection)
          cmd.CommandTimeout = 15
          cmd.Parameters.AddWithValue("@SiteID", intSiteID)
          cmd.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Delete: Error deleting data from table ""Site"": " & ex.Message, ex)
    End Try
  End Sub

  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim prm As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "DELETE FROM [Site]"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        For Each prm In aspParams
          ' The name doubles as the column name, so a missing '@' would yield a column reference
          ' with no matching SQL parameter; the throw is caught below and wrapped.
          If Not prm.ParameterName.StartsWith("@") Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
          End If
          lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
        Next
        If lstWhere.Count > 0 Then
          ' Under the default ANSI_NULLS setting, a test against a DBNull value from a Param
          ' helper is never true, so that row set is empty.
          strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
        End If
        Using cmd As New SqlCommand(strSql, scConnection)
          cmd.CommandTimeout = 15
          cmd.Parameters.AddRange(aspParams)
          cmd.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Delete: Error deleting data from table ""Site"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' The caller owns scConnection: it must already be open and is left open. Because no transaction
  ''' is given, SqlCommand throws if the connection has a pending local transaction; use the
  ''' transaction overload in that case.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intSiteID As Integer)
    Try
      Dim strSql As String = "DELETE FROM [Site] WHERE [SiteID] = @SiteID"
      Using cmd As New SqlCommand(strSql, scConnection)
        cmd.CommandTimeout = 15
        cmd.Parameters.AddWithValue("@SiteID", intSiteID)
        cmd.ExecuteNonQuery()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Delete: Error deleting data from table ""Site"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Builds the WHERE clause exactly as the parameter-array overload that opens its own connection
  ''' does, but runs it on the caller's open connection without a transaction. An empty parameter
  ''' list deletes all rows.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim prm As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "DELETE FROM [Site]"
      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        End If
        lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      Using cmd As New SqlCommand(strSql, scConnection)
        cmd.CommandTimeout = 15
        cmd.Parameters.AddRange(aspParams)
        cmd.ExecuteNonQuery()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Delete: Error deleting data from table ""Site"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Runs inside the caller's transaction, so the delete is only kept if the caller commits.
  ''' stTransaction must belong to scConnection.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSiteID As Integer)
    Try
      Dim strSql As String = "DELETE FROM [Site] WHERE [SiteID] = @SiteID"
      Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
        cmd.CommandTimeout = 15
        cmd.Parameters.AddWithValue("@SiteID", intSiteID)
        cmd.ExecuteNonQuery()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Delete: Error deleting data from table ""Site"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Same WHERE construction as the other parameter-array overloads, executed in the caller's
  ''' transaction; no parameters means the whole table is deleted within that transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim prm As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "DELETE FROM [Site]"
      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        End If
        lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
        cmd.CommandTimeout = 15
        cmd.Parameters.AddRange(aspParams)
        cmd.ExecuteNonQuery()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Delete: Error deleting data from table ""Site"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Filters rows already in dtTable in memory and never touches the database. Each parameter
  ''' becomes a DataTable.Select expression, joined with AND, and the first matching row is
  ''' returned, or Nothing if none match. With no parameters the filter is empty, so Select returns
  ''' all rows and the first row is returned.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtSite, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSite
    Dim lstFilters As New List(Of String)
    Try
      Dim prm As SqlParameter
      Dim adrRows() As clsRalbetoDrSite
      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        End If
        ' String is tested first, so a numeric string such as "12" is compared as text ('12'), not
        ' as a number. Embedded quotes are doubled: O'Neil becomes 'O''Neil'.
        If TypeOf prm.Value Is String Then
          lstFilters.Add(prm.ParameterName.Substring(1) & " = '" & CStr(prm.Value).Replace("'", "''") & "'")
        ElseIf TypeOf prm.Value Is Boolean Then
          ' CStr gives True or False, which the filter syntax accepts as Boolean literals.
          lstFilters.Add(prm.ParameterName.Substring(1) & " = " & CStr(CBool(prm.Value)))
        ElseIf TypeOf prm.Value Is DateTime Then
          ' Dates are written between # signs in invariant month-first form with seven fractional
          ' digits, so local culture cannot change how the filter parses.
          lstFilters.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, prm.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prm.Value))
        ElseIf IsNumeric(prm.Value) Then
          ' The invariant format keeps a decimal point regardless of culture; 1.5 becomes "Column
          ' = 1.5", not "1,5".
          lstFilters.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, prm.ParameterName.Substring(1) & " = {0}", prm.Value))
        ElseIf TypeOf prm.Value Is Guid Then
          lstFilters.Add(prm.ParameterName.Substring(1) & " = '" & prm.Value.ToString() & "'")
        Else
          ' Any other type ends here. This includes DBNull, which the endpoint and password
          ' helpers store for Nothing, so those parameters cannot be used for lookup.
          Throw New ApplicationException("Cannot select by data type '" & prm.Value.GetType().ToString() & "' on field [" & prm.ParameterName.Substring(1) & "]")
        End If
      Next
      adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilters.ToArray())), clsRalbetoDrSite())
      If adrRows Is Nothing OrElse adrRows.Length = 0 Then
        Return Nothing
      End If
      Return adrRows(0)
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.LookupDataRowFromTable: Error filtering data in table ""Site"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Uses the same filter rules as LookupDataRowFromTable, but copies every matching row into a new
  ''' clsRalbetoDtSite. With no parameters it copies all rows; with no match it returns an empty
  ''' table.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtSite, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSite
    Dim lstFilters As New List(Of String)
    Dim prm As SqlParameter
    Dim adrRows() As clsRalbetoDrSite
    Dim drRow As clsRalbetoDrSite
    Dim dtResult As clsRalbetoDtSite
    Try
      ' The result table is created through the parameterless constructor, so it has its own
      ' schema and does not share rows with dtTable.
      dtResult = New clsRalbetoDtSite()
      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        End If
        If TypeOf prm.Value Is String Then
          lstFilters.Add(prm.ParameterName.Substring(1) & " = '" & CStr(prm.Value).Replace("'", "''") & "'")
        ElseIf TypeOf prm.Value Is Boolean Then
          lstFilters.Add(prm.ParameterName.Substring(1) & " = " & CStr(CBool(prm.Value)))
        ElseIf TypeOf prm.Value Is DateTime Then
          lstFilters.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, prm.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prm.Value))
        ElseIf IsNumeric(prm.Value) Then
          lstFilters.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, prm.ParameterName.Substring(1) & " = {0}", prm.Value))
        ElseIf TypeOf prm.Value Is Guid Then
          lstFilters.Add(prm.ParameterName.Substring(1) & " = '" & prm.Value.ToString() & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & prm.Value.GetType().ToString() & "' on field [" & prm.ParameterName.Substring(1) & "]")
        End If
      Next
      adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilters.ToArray())), clsRalbetoDrSite())
      If adrRows IsNot Nothing Then
        For Each drRow In adrRows
          ' ImportRow copies each row's values and RowState into dtResult; edits to the result do
          ' not affect dtTable.
          dtResult.ImportRow(drRow)
        Next
      End If
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.LookupDataTableFromTable: Error filtering data in table ""Site"": " & ex.Message, ex)
    End Try
    Return dtResult
  End Function

  ''' <summary>
  ''' Each helper returns a new SqlParameter whose name is "@" plus the exact column name, which
  ''' Delete and the lookups depend on.
  ''' </summary>
  Friend Shared Function ParamSiteID(ByVal intSiteID As Integer) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@SiteID", .SqlDbType = SqlDbType.Int, .Value = intSiteID}
  End Function

  ''' <summary>
  ''' Unlike the endpoint and password helpers, Nothing is stored as is, not mapped to DBNull.
  ''' </summary>
  Friend Shared Function ParamName(ByVal strName As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@Name", .SqlDbType = SqlDbType.NVarChar, .Value = strName}
  End Function

  Friend Shared Function LikeParamName(ByVal strName As String) As SqlParameter
    ' This wraps the text for a "contains" search and escapes '%', '_' and '[' so they match
    ' literally, e.g. "50%" becomes "%50[%]%". strName must not be Nothing. Delete and the
    ' lookups build "=" comparisons, so a Like parameter passed to them matches the pattern
    ' text itself.
    Return New SqlParameter() With {.ParameterName = "@Name", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strName) & "%"}
  End Function

  ''' <summary>
  ''' Nothing becomes DBNull.Value so the parameter carries a database null. VarChar is used here,
  ''' against NVarChar for Name.
  ''' </summary>
  Friend Shared Function ParamSpotlessOrderUploadEndpoint(ByVal strSpotlessOrderUploadEndpoint As String) As SqlParameter
    Dim prm As New SqlParameter()
    prm.ParameterName = "@SpotlessOrderUploadEndpoint"
    prm.SqlDbType = SqlDbType.VarChar
    If strSpotlessOrderUploadEndpoint Is Nothing Then
      prm.Value = DBNull.Value
    Else
      prm.Value = strSpotlessOrderUploadEndpoint
    End If
    Return prm
  End Function

  ''' <summary>
  ''' Built the same way as LikeParamName, but typed VarChar; Nothing is not mapped to DBNull as it
  ''' is in ParamSpotlessOrderUploadEndpoint.
  ''' </summary>
  Friend Shared Function LikeParamSpotlessOrderUploadEndpoint(ByVal strSpotlessOrderUploadEndpoint As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@SpotlessOrderUploadEndpoint", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strSpotlessOrderUploadEndpoint) & "%"}
  End Function

  ''' <summary>
  ''' Nothing becomes DBNull.Value; the value is passed as given.
  ''' </summary>
  Friend Shared Function ParamSpotlessOrderUploadPassword(ByVal strSpotlessOrderUploadPassword As String) As SqlParameter
    Dim prm As New SqlParameter()
    prm.ParameterName = "@SpotlessOrderUploadPassword"
    prm.SqlDbType = SqlDbType.VarChar
    If strSpotlessOrderUploadPassword Is Nothing Then
      prm.Value = DBNull.Value
    Else
      prm.Value = strSpotlessOrderUploadPassword
    End If
    Return prm
  End Function

  ''' <summary>
  ''' Same pattern wrapping as LikeParamName, typed VarChar.
  ''' </summary>
  Friend Shared Function LikeParamSpotlessOrderUploadPassword(ByVal strSpotlessOrderUploadPassword As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@SpotlessOrderUploadPassword", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strSpotlessOrderUploadPassword) & "%"}
  End Function

  ''' <summary>
  ''' Nothing becomes DBNull.Value so the column can be matched or set to null.
  ''' </summary>
  Friend Shared Function ParamWebOrderUploadEndpoint(ByVal strWebOrderUploadEndpoint As String) As SqlParameter
    Dim prm As New SqlParameter()
    prm.ParameterName = "@WebOrderUploadEndpoint"
    prm.SqlDbType = SqlDbType.VarChar
    If strWebOrderUploadEndpoint Is Nothing Then
      prm.Value = DBNull.Value
    Else
      prm.Value = strWebOrderUploadEndpoint
    End If
    Return prm
  End Function

  ''' <summary>
  ''' Same pattern wrapping as LikeParamName, typed VarChar.
  ''' </summary>
  Friend Shared Function LikeParamWebOrderUploadEndpoint(ByVal strWebOrderUploadEndpoint As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@WebOrderUploadEndpoint", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strWebOrderUploadEndpoint) & "%"}
  End Function

  ''' <summary>
  ''' Nothing becomes DBNull.Value; typed VarChar like the other endpoint and password helpers.
  ''' </summary>
  Friend Shared Function ParamWebOrderUploadPassword(ByVal strWebOrderUploadPassword As String) As SqlParameter
    Dim prm As New SqlParameter()
    prm.ParameterName = "@WebOrderUploadPassword"
    prm.SqlDbType = SqlDbType.VarChar
    If strWebOrderUploadPassword Is Nothing Then
      prm.Value = DBNull.Value
    Else
      prm.Value = strWebOrderUploadPassword
    End If
    Return prm
  End Function

  ''' <summary>
  ''' Same pattern wrapping as LikeParamName, typed VarChar.
  ''' </summary>
  Friend Shared Function LikeParamWebOrderUploadPassword(ByVal strWebOrderUploadPassword As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@WebOrderUploadPassword", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strWebOrderUploadPassword) & "%"}
  End Function

  ''' <summary>
  ''' The Boolean is sent as SQL bit. In the lookups it is matched by the Boolean branch and becomes
  ''' "Enabled = True" or "Enabled = False".
  ''' </summary>
  Friend Shared Function ParamEnabled(ByVal blnEnabled As Boolean) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@Enabled", .SqlDbType = SqlDbType.Bit, .Value = blnEnabled}
  End Function

  Partial Friend Class clsRalbetoDtSite
    Inherits TypedTableBase(Of clsRalbetoDrSite)

    ''' <summary>
    ''' BeginInit and EndInit bracket InitClass, so the table finishes its schema setup only at
    ''' EndInit.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      TableName = "Site"
      BeginInit()
      InitClass()
      EndInit()
    End Sub

    ''' <summary>
    ''' Copies only table-level settings, not columns or rows. CaseSensitive, Locale and Namespace
    ''' are set only when they differ from the source's DataSet, so inherited values are not pinned.
    ''' table.DataSet must not be Nothing.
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
        Me.Namespace = table.Namespace
      End If
      Prefix = table.Prefix
      MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>
    ''' The base constructor restores the table from the serialized data first; InitVars then runs
    ''' against the restored table.
    ''' </summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      InitVars()
    End Sub

#Region "Column Properties..."

    ''' <summary>
    ''' Each column property returns its backing field, which is Nothing until that field has been
    ''' assigned.
    ''' </summary>
    Public ReadOnly Property SiteIDColumn() As DataColumn
      Get
        Return Me.m_dcSiteID
      End Get
    End Property

    Public ReadOnly Property NameColumn() As DataColumn
      Get
        Return Me.m_dcName
      End Get
    End Property

    Public ReadOnly Property SpotlessOrderUploadEndpointColumn() As DataColumn
      Get
        Return Me.m_dcSpotlessOrderUploadEndpoint
      End Get
    End Property

    Public ReadOnly Property SpotlessOrderUploadPasswordColumn() As DataColumn
      Get
        Return Me.m_dcSpotlessOrderUploadPassword
      End Get
    End Property

    Public ReadOnly Property WebOrderUploadEndpointColumn() As DataColumn
      Get
        Return Me.m_dcWebOrderUploadEndpoint
      End Get
    End Property

    Public ReadOnly Property WebOrderUploadPasswordColumn() As DataColumn
      Get
        Return Me.m_dcWebOrderUploadPassword
      End Get
    End Property

    Public ReadOnly Property EnabledColumn() As DataColumn
      Get
        Return Me.m_dcEnabled
      End Get
    End Property

#End Region

#Region "Row Elements..."

    ''' <summary>
    ''' Includes rows marked Deleted that have not yet been accepted, since Rows counts them too.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' Indexes Rows directly, so an index outside 0 to Count - 1 throws, and the cast assumes every
    ''' row is a clsRalbetoDrSite.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrSite
      Get
        Return CType(Me.Rows(index), clsRalbetoDrSite)
      End Get
    End Property

    Public Event SiteRowChanging As SiteRowChangeEventHandler
    Public Event SiteRowChanged As SiteRowChangeEventHandler
    Public Event SiteRowDeleting As SiteRowChangeEventHandler

#End Region

  End Class

End Class
