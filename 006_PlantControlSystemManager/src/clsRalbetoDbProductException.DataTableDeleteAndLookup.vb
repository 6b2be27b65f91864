' Provides SQL Server access to the ProductException table through a typed DataTable with column
' and row accessors, shared methods that load rows into a DataSet, delete rows, and filter rows
' already in memory, and factories for typed SqlParameter objects. Callers build filters from the
' Param methods, and each parameter's name, minus its "@", becomes the column name in the
' generated WHERE clause or DataTable.Select expression, so names must match column names exactly.
' Both Fill methods run on the caller's connection and transaction, while the Delete overloads
' either open their own connection or use a caller's connection, with or without a transaction.
' Every shared method except the Param factories rethrows ThreadAbortException unchanged and wraps
' any other failure in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductException

   Partial Friend Class clsRalbetoDtProductException
      Inherits TypedTableBase(Of clsRalbetoDrProductException)

#Region "Schema"

#End Region

#Region "Constructors"

      ''' <summary>
      ''' Sets the table name to "ProductException", the same name the Fill methods give
      ''' SqlDataAdapter.Fill, then runs InitClass inside BeginInit/EndInit so the table stays in
      ''' initialization mode while it is set up.
      ''' </summary>
      Public Sub New()
         MyBase.New()
         Me.TableName = "ProductException"
         Me.BeginInit()
         Me.InitClass()
         Me.EndInit()
      End Sub

      ''' <summary>
      ''' Copies settings from an existing table. CaseSensitive, Locale and Namespace are copied
      ''' only where they differ from the owning DataSet's values, so the table must belong to a
      ''' DataSet or reading table.DataSet fails.
      ''' </summary>
      Friend Sub New(table As DataTable)
         MyBase.New()
         Me.TableName = table.TableName
         If table.CaseSensitive <> table.DataSet.CaseSensitive Then Me.CaseSensitive = table.CaseSensitive
         If table.Locale.ToString <> table.DataSet.Locale.ToString Then Me.Locale = table.Locale
         If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
         Me.Prefix = table.Prefix
         Me.MinimumCapacity = table.MinimumCapacity
      End Sub

      ''' <summary>
      ''' Deserialization path: the base constructor restores the table from info before InitVars
      ''' runs.
      ''' </summary>
      Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
         Me.InitVars()
      End Sub

#End Region

#Region "Events"

      Public Event ProductExceptionRowChanging As ProductExceptionRowChangeEventHandler
      Public Event ProductExceptionRowChanged As ProductExceptionRowChangeEventHandler
      Public Event ProductExceptionRowDeleting As ProductExceptionRowChangeEventHandler

#End Region

#Region "Column accessors"

      Public ReadOnly Property ProductIDColumn As DataColumn
         Get
            Return m_dcProductID
         End Get
      End Property

      Public ReadOnly Property CompanyIDColumn As DataColumn
         Get
            Return m_dcCompanyID
         End Get
      End Property

      Public ReadOnly Property ExceptionPriceColumn As DataColumn
         Get
            Return m_dcExceptionPrice
         End Get
      End Property

      Public ReadOnly Property ExceptionStartDateColumn As DataColumn
         Get
            Return m_dcExceptionStartDate
         End Get
      End Property

      Public ReadOnly Property ExceptionEndDateColumn As DataColumn
         Get
            Return m_dcExceptionEndDate
         End Get
      End Property

      Public ReadOnly Property ExceptionDateRequiredColumn As DataColumn
         Get
            Return m_dcExceptionDateRequired
         End Get
      End Property

      Public ReadOnly Property ExceptionActiveColumn As DataColumn
         Get
            Return m_dcExceptionActive
         End Get
      End Property

#End Region

#Region "Index accessors"

      ''' <summary>
      ''' Returns Rows.Count, which includes rows marked Deleted that have not yet been accepted.
      ''' </summary>
      Public ReadOnly Property Count As Integer
         Get
            Return Rows.Count
         End Get
      End Property

      ''' <summary>
      ''' Rows(index) throws for an index outside 0 to Count - 1, and DirectCast throws if the
      ''' stored row is not a clsRalbetoDrProductException.
      ''' </summary>
      Default Public ReadOnly Property Item(index As Integer) As clsRalbetoDrProductException
         Get
            Return DirectCast(Rows(index), clsRalbetoDrProductException)
         End Get
      End Property

#End Region

   End Class

#Region "Fill"

   ''' <summary>
   ''' Loads the rows matching every parameter into dsDataSet, with the order given by strOrderBy.
   ''' String values are compared with LIKE and all other values with =, so a String value such as
   ''' "12%" acts as a pattern.
   ''' </summary>
   Friend Shared Sub FillLikeSort(
      dsDataSet As DataSet,
      strOrderBy As String,
      scConnection As SqlConnection,
      stTransaction As SqlTransaction,
      ParamArray aspParams() As SqlParameter
  )
      Try
         Dim astrWhere As New List(Of String)
         Dim strSQL As String

         strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

         ' A parameter named "@ProductID" yields the clause "[ProductID] = @ProductID". Trim
         ' removes "@" from both ends of the name, and a name without a leading "@" stops the
         ' method before any SQL runs.
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            If TypeOf spParam.Value Is String Then
               astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If
         Next

         ' With no parameters no WHERE is added, so every row in the table is loaded.
         If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
         ' strOrderBy is appended as it stands and must be a valid ORDER BY list, such as
         ' "[CompanyID], [ProductID]".
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 15
            ' AddRange attaches the caller's SqlParameter objects themselves. A SqlParameter can
            ' belong to only one command's collection, so each call needs freshly built
            ' parameters, such as those the Param methods return.
            scmCommand.Parameters.AddRange(aspParams)
            Using sdaAdapter As New SqlDataAdapter(scmCommand)
               ' SqlDataAdapter.Fill creates the "ProductException" table in the DataSet if it is
               ' missing and otherwise adds to it. If that table has a primary key, incoming rows
               ' with matching keys refresh the existing rows instead of being appended.
               sdaAdapter.Fill(dsDataSet, "ProductException")
            End Using
         End Using

      Catch ex As Threading.ThreadAbortException
         ' Rethrown as is so a thread abort is not hidden inside the ApplicationException wrapper
         ' below.
         Throw
      Catch ex As Exception
         ' The message names Fill. The caught exception is kept as InnerException so the SQL error
         ' details remain available.
         Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Loads the rows for one ProductID and CompanyID pair into dsDataSet, running on the caller's
   ''' open connection and enlisting in stTransaction.
   ''' </summary>
   Friend Shared Sub Fill(
      dsDataSet As DataSet,
      scConnection As SqlConnection,
      stTransaction As SqlTransaction,
      intProductID As Integer,
      intCompanyID As Integer
  )
      Try
         Dim strSQL As String

         strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"
         Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 15
            scmCommand.Parameters.AddWithValue("@ProductID", intProductID)
            scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
            Using sdaAdapter As New SqlDataAdapter(scmCommand)
               sdaAdapter.Fill(dsDataSet, "ProductException")
            End Using
         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
      End Try
   End Sub

#End Region

#Region "Delete"

   ''' <summary>
   ''' Deletes the row or rows for one ProductID and CompanyID pair on a new connection built from
   ''' Connection.RalbetoConnectionString. With no transaction, the delete takes effect as soon as
   ''' ExecuteNonQuery returns.
   ''' </summary>
   Friend Shared Sub Delete(
      intProductID As Integer,
      intCompanyID As Integer
  )
      Try
         Dim strSQL As String

         strSQL = "DELETE FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

         Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
            scnConnection.Open()
            Using scmCommand As New SqlCommand(strSQL, scnConnection)
               scmCommand.CommandTimeout = 15
               scmCommand.Parameters.AddWithValue("@ProductID", intProductID)
               scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
               scmCommand.ExecuteNonQuery()
            End Using
            ' Closing explicitly and then disposing at End Using is harmless, because disposing an
            ' already closed SqlConnection does nothing more.
            scnConnection.Close()
         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbProductException.Delete: Error deleting data from table ""ProductException"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Deletes the rows matching all parameters on its own connection. Unlike FillLikeSort, String
   ''' values are also matched with =.
   ''' </summary>
   Friend Shared Sub Delete(
      ParamArray aspParams() As SqlParameter
  )
      Try
         Dim strSQL As String
         Dim astrWhere As New List(Of String)

         strSQL = "DELETE FROM [ProductException]"

         Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
            ' The connection is opened before the names are checked, so a bad name still costs a
            ' connection open. The Using block then closes that connection.
            scnConnection.Open()

            For Each spParam As SqlParameter In aspParams
               If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
               astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' An empty parameter list leaves no WHERE clause, so the statement deletes every row
            ' in ProductException.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            Using scmCommand As New SqlCommand(strSQL, scnConnection)
               scmCommand.CommandTimeout = 15
               scmCommand.Parameters.AddRange(aspParams)
               scmCommand.ExecuteNonQuery()
            End Using
            scnConnection.Close()
         End Using


      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbProductException.Delete: Error deleting data from table ""ProductException"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Runs the pair delete on the caller's connection, which must already be open. It is neither
   ''' opened nor closed here.
   ''' </summary>
   Friend Shared Sub Delete(
      scConnection As SqlConnection,
      intProductID As Integer,
      intCompanyID As Integer
  )
      Try
         Dim strSQL As String

         strSQL = "DELETE FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"
         ' No transaction is assigned, so if scConnection has a pending local transaction,
         ' SqlClient refuses to run the command and throws InvalidOperationException, which is
         ' then wrapped below.
         Using scmCommand As New SqlCommand(strSQL, scConnection)
            scmCommand.CommandTimeout = 15
            scmCommand.Parameters.AddWithValue("@ProductID", intProductID)
            scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
            scmCommand.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbProductException.Delete: Error deleting data from table ""ProductException"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Parameter-filtered delete on the caller's open connection without a transaction. It follows
   ''' the same clause rules as the other parameter overloads.
   ''' </summary>
   Friend Shared Sub Delete(
      scConnection As SqlConnection,
      ParamArray aspParams() As SqlParameter
  )
      Try
         Dim strSQL As String
         Dim astrWhere As New List(Of String)

         strSQL = "DELETE FROM [ProductException]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next

         ' As in the other parameter overloads, passing no parameters deletes every row.
         If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

         Using scmCommand As New SqlCommand(strSQL, scConnection)
            scmCommand.CommandTimeout = 15
            scmCommand.Parameters.AddRange(aspParams)
            scmCommand.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbProductException.Delete: Error deleting data from table ""ProductException"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Pair delete enlisted in stTransaction. The transaction must belong to scConnection, and the
   ''' delete is kept or undone by the caller's Commit or Rollback.
   ''' </summary>
   Friend Shared Sub Delete(
      scConnection As SqlConnection,
      stTransaction As SqlTransaction,
      intProductID As Integer,
      intCompanyID As Integer
  )
      Try
         Dim strSQL As String

         strSQL = "DELETE FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"
         Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 15
            scmCommand.Parameters.AddWithValue("@ProductID", intProductID)
            scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
            scmCommand.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbProductException.Delete: Error deleting data from table ""ProductException"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Parameter-filtered delete inside the caller's transaction. Building the same clause from the
   ''' same parameters gives the same statement as the other parameter overloads.
   ''' </summary>
   Friend Shared Sub Delete(
      scConnection As SqlConnection,
      stTransaction As SqlTransaction,
      ParamArray aspParams() As SqlParameter
  )
      Try
         Dim strSQL As String
         Dim astrWhere As New List(Of String)

         strSQL = "DELETE FROM [ProductException]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next

         If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

         Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 15
            scmCommand.Parameters.AddRange(aspParams)
            scmCommand.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbProductException.Delete: Error deleting data from table ""ProductException"": " & ex.Message, ex)
      End Try
   End Sub

#End Region

#Region "Lookup"

   ''' <summary>
   ''' Finds the first loaded row in dtTable whose columns equal every parameter value, using
   ''' DataTable.Select without querying the database. Returns Nothing when no row matches, and
   ''' returns the first row of the table when no parameters are given, because an empty filter
   ''' selects all rows.
   ''' </summary>
   Friend Shared Function LookupDataRowFromTable(
      dtTable As clsRalbetoDtProductException,
      ParamArray aspParams() As SqlParameter
  ) As clsRalbetoDrProductException
      Dim astrWhere As New List(Of String)
      Try
         Dim arrDataRows() As clsRalbetoDrProductException

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            ' String values are quoted, with embedded quotes doubled, so the value O'Neil becomes
            ' 'O''Neil'. This test must come before IsNumeric, or a String such as "12" would be
            ' compared as a number.
            If TypeOf spParam.Value Is String Then
               astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
            ElseIf TypeOf spParam.Value Is Boolean Then
               astrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
            ElseIf TypeOf spParam.Value Is Date Then
               astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
            ElseIf IsNumeric(spParam.Value) Then
               astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
            ElseIf TypeOf spParam.Value Is Guid Then
               astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
            Else
               Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
            End If
         Next

         ' The cast requires Select to return an array typed as clsRalbetoDrProductException().
         arrDataRows = DirectCast(dtTable.Select(String.Join(" AND ", astrWhere.ToArray())), clsRalbetoDrProductException())
         If arrDataRows Is Nothing OrElse arrDataRows.Length = 0 Then Return Nothing

         Return arrDataRows(0)

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbProductException.LookupDataRowFromTable: Error filtering data in table ""ProductException"": " & ex.Message, ex)
      End Try
   End Function

   ''' <summary>
   ''' Same filter rules as LookupDataRowFromTable, but every match is copied into a new table and
   ''' dtTable itself is left unchanged. No match gives an empty table, not Nothing.
   ''' </summary>
   Friend Shared Function LookupDataTableFromTable(dtTable As clsRalbetoDtProductException, ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductException
      Dim astrWhere As New List(Of String)
      Try
         ' Built with the parameterless constructor, so the result gets this table's own
         ' initialization and the name "ProductException".
         Dim dtNew As New clsRalbetoDtProductException
         Dim arrDataRows() As clsRalbetoDrProductException

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            If TypeOf spParam.Value Is String Then
               astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
            ElseIf TypeOf spParam.Value Is Boolean Then
               astrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
            ElseIf TypeOf spParam.Value Is Date Then
               astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
            ElseIf IsNumeric(spParam.Value) Then
               astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
            ElseIf TypeOf spParam.Value Is Guid Then
               astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
            Else
               Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
            End If
         Next

         arrDataRows = DirectCast(dtTable.Select(String.Join(" AND ", astrWhere.ToArray())), clsRalbetoDrProductException())
         If Not arrDataRows Is Nothing Then
            For Each drRow As clsRalbetoDrProductException In arrDataRows
               ' ImportRow copies each row's current and original values and its RowState, so a
               ' Modified source row stays Modified in the copy.
               dtNew.ImportRow(drRow)
            Next
         End If

         Return dtNew

      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbProductException.LookupDataTableFromTable: Error filtering data in table ""ProductException"": " & ex.Message, ex)
      End Try
   End Function

#End Region

#Region "Parameter methods"

   ''' <summary>
   ''' Each Param method returns a new SqlParameter whose name is "@" plus the column name. This is
   ''' what lets Fill, Delete and Lookup turn the name into a column reference, and a fresh object
   ''' per call keeps each parameter free to join one command.
   ''' </summary>
   Friend Shared Function ParamProductID(intProductID As Integer) As SqlParameter
      Return New SqlClient.SqlParameter With {.ParameterName = "@ProductID", .SqlDbType = SqlDbType.Int, .Value = intProductID}
   End Function

   Friend Shared Function ParamCompanyID(intCompanyID As Integer) As SqlParameter
      Return New SqlClient.SqlParameter With {.ParameterName = "@CompanyID", .SqlDbType = SqlDbType.Int, .Value = intCompanyID}
   End Function

   ''' <summary>
   ''' Money has a narrower range and scale than Decimal, so a Decimal outside it fails when the
   ''' command is sent to SQL Server.
   ''' </summary>
   Friend Shared Function ParamExceptionPrice(decExceptionPrice As Decimal) As SqlParameter
      Return New SqlClient.SqlParameter With {.ParameterName = "@ExceptionPrice", .SqlDbType = SqlDbType.Money, .Value = decExceptionPrice}
   End Function

   ''' <summary>
   ''' DateTime is typed explicitly rather than inferred from the Date value, so values earlier than
   ''' SQL Server's DateTime range are rejected when the command runs.
   ''' </summary>
   Friend Shared Function ParamExceptionStartDate(dtExceptionStartDate As Date) As SqlParameter
      Return New SqlClient.SqlParameter With {.ParameterName = "@ExceptionStartDate", .SqlDbType = SqlDbType.DateTime, .Value = dtExceptionStartDate}
   End Function

   Friend Shared Function ParamExceptionEndDate(dtExceptionEndDate As Date) As SqlParameter
      Return New SqlClient.SqlParameter With {.ParameterName = "@ExceptionEndDate", .SqlDbType = SqlDbType.DateTime, .Value = dtExceptionEndDate}
   End Function

   Friend Shared Function ParamExceptionDateRequired(blnExceptionDateRequired As Boolean) As SqlParameter
      Return New SqlClient.SqlParameter With {.ParameterName = "@ExceptionDateRequired", .SqlDbType = SqlDbType.Bit, .Value = blnExceptionDateRequired}
   End Function

   Friend Shared Function ParamExceptionActive(blnExceptionActive As Boolean) As SqlParameter
      Return New SqlClient.SqlParameter With {.ParameterName = "@ExceptionActive", .SqlDbType = SqlDbType.Bit, .Value = blnExceptionActive}
   End Function

#End Region

End Class
