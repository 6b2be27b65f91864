' Loads, deletes and filters rows of the [Delivery] table through ADO.NET, next to a typed
' DataTable nested in the class. The Fill variants build a SELECT over the five Delivery columns
' and turn each SqlParameter into a WHERE term, using its name without the '@' as the column name.
' SqlDataAdapter then adds the result to the DataSet's "Delivery" table. The Delete overloads
' build DELETE statements the same way, either on a connection they open themselves or on a
' connection and optional transaction passed in by the caller. The Lookup functions touch no
' database and turn the same parameters into a DataTable.Select expression over rows already in
' memory, while the Param helpers produce parameters whose names match the columns, which both
' paths depend on.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsRalbetoDbDelivery

    Partial Friend Class clsRalbetoDtDelivery
        Inherits TypedTableBase(Of clsRalbetoDrDelivery)

        ''' <summary>
        ''' Backing field for DeliveryIDColumn. No code here assigns it, so it stays Nothing until
        ''' InitClass or InitVars sets it.
        ''' </summary>
        Private m_dcDeliveryID As DataColumn
        Private m_dcVehicleID As DataColumn
        Private m_dcEmployeeID As DataColumn
        Private m_dcDeliveryDate As DataColumn
        ''' <summary>
        ''' Same pattern as the other column fields: DeliveryInactiveColumn exposes it read-only.
        ''' </summary>
        Private m_dcDeliveryInactive As DataColumn

        ''' <summary>
        ''' The table name is set to "Delivery" before InitClass runs. That matches the table name
        ''' the Fill methods pass to SqlDataAdapter.Fill, so filled rows land in a table with this
        ''' name.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Delivery"
            Me.BeginInit()
            Call Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies settings from an existing table but brings over no rows and runs no InitClass.
        ''' The table must belong to a DataSet, because the comparisons read table.DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when they differ from the
            ' DataSet's values. When they match, this table keeps its own defaults.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Serialization constructor. The base class restores the schema, and InitVars runs
        ''' afterwards because the column fields here are not serialized with it.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Call Me.InitVars()
        End Sub


        Public ReadOnly Property DeliveryIDColumn As DataColumn
            Get
                Return Me.m_dcDeliveryID
            End Get
        End Property

        Public ReadOnly Property VehicleIDColumn As DataColumn
            Get
                Return Me.m_dcVehicleID
            End Get
        End Property

        Public ReadOnly Property EmployeeIDColumn As DataColumn
            Get
                Return Me.m_dcEmployeeID
            End Get
        End Property

        Public ReadOnly Property DeliveryDateColumn As DataColumn
            Get
                Return Me.m_dcDeliveryDate
            End Get
        End Property

        Public ReadOnly Property DeliveryInactiveColumn As DataColumn
            Get
                Return Me.m_dcDeliveryInactive
            End Get
        End Property

        ''' <summary>
        ''' Counts every row in Rows, including rows marked Deleted that have not been accepted yet.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Throws if index is out of range or the row is not a clsRalbetoDrDelivery.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrDelivery
            Get
                Return CType(Me.Rows(index), clsRalbetoDrDelivery)
            End Get
        End Property

        ''' <summary>
        ''' Nothing in this class raises this event.
        ''' </summary>
        Public Event DeliveryRowChanging As DeliveryRowChangeEventHandler

    End Class

    ''' <summary>
    ''' Fills dsDataSet with the Delivery rows matching every parameter, compared by equality, in
    ''' the order produced by OrderByTerm(strOrderBy). With no parameters, every row in [Delivery]
    ''' is loaded.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSqlCommand As String

        Dim asp As SqlParameter
        Dim alstrWhere As New List(Of String)

        Try
            'Build SqlCommand text
            strSqlCommand = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            'Evaluate any parameters
            For Each asp In aspParams
                ' Every parameter name must start with '@', because the same name serves as the
                ' SQL placeholder and, once stripped, as the bracketed column name.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. For example, ParamVehicleID(3) and
                ' ParamEmployeeID(7) produce "WHERE [VehicleID] = @VehicleID AND [EmployeeID] =
                ' @EmployeeID" at the Join below.
                alstrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            'Append any WHERE criteria
            If alstrWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' The ORDER BY clause comes after any WHERE clause, because SQL requires that order.
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create and fill the DataTable
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                ' The command may run for at most 15 seconds. The same limit applies to every
                ' command in this class.
                scCommand.CommandTimeout = 15
                ' The same SqlParameter objects the caller passed in are attached to this command.
                ' A SqlParameter can belong to only one SqlParameterCollection at a time, so
                ' adding one that is already in another collection throws.
                scCommand.Parameters.AddRange(aspParams)
                Using dpAdapter As New SqlDataAdapter(scCommand)
                    ' SqlDataAdapter.Fill opens the connection if it is closed and restores its
                    ' state afterwards. It creates the "Delivery" table if the DataSet lacks one,
                    ' and otherwise adds rows to the existing table.
                    dpAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so it never gets wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same as FillSort, except that string values are matched with LIKE and no ORDER BY clause is
    ''' added, so row order is whatever the server returns.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSqlCommand As String

        Dim asp As SqlParameter
        Dim alstrWhere As New List(Of String)

        Try
            'Build SqlCommand text
            strSqlCommand = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            'Evaluate any parameters
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If

                ' Only a String Value switches the term to LIKE, so '%' and '_' inside the value
                ' act as SQL wildcards. Integer, Boolean and Date values keep equality.
                If TypeOf asp.Value Is String Then
                    alstrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    alstrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            'Append any WHERE criteria
            If alstrWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            'Create and fill the DataTable
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using dpAdapter As New SqlDataAdapter(scCommand)
                    dpAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Combines FillLike's matching (LIKE for strings, '=' for everything else) with FillSort's
    ''' ORDER BY clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSqlCommand As String

        Dim asp As SqlParameter
        Dim alstrWhere As New List(Of String)

        Try
            'Build SqlCommand text
            strSqlCommand = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            'Evaluate any parameters
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If

                ' The test looks at the runtime type of Value, not at SqlDbType. A string
                ' parameter declared with a numeric SqlDbType still produces LIKE here.
                If TypeOf asp.Value Is String Then
                    alstrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    alstrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            'Append any WHERE criteria
            If alstrWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' Appended only after the WHERE terms are joined, so the clause always ends the
            ' statement.
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create and fill the DataTable
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using dpAdapter As New SqlDataAdapter(scCommand)
                    dpAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads at most the rows whose DeliveryID equals intDeliveryID, using a fixed statement rather
    ''' than building a WHERE clause from parameters.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As Integer)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, which gives Int, the
                ' same type ParamDeliveryID sets explicitly.
                scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                Using dpAdapter As New SqlDataAdapter(scCommand)
                    dpAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens its own connection from modGlobals.Connection.RalbetoConnectionString, so the delete
    ''' runs and commits outside any transaction the caller holds.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intDeliveryID As Integer)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "DELETE FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"
            ' The Using block disposes the connection even when ExecuteNonQuery throws, so the
            ' explicit Close below only runs on success.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                    ' The affected-row count is ignored, so an ID with no row deletes nothing and
                    ' raises no error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Delete: Error deleting data from table ""Delivery"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' With no parameters no WHERE clause is appended, so every row in [Delivery] is removed. This
    ''' overload opens and closes its own connection from modGlobals.Connection.RalbetoConnectionString,
    ''' so it runs outside any transaction held by the caller.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Dim strSqlCommand As String

        Dim asp As SqlParameter
        Dim alstrWhere As New List(Of String)

        Try
            'Build SqlCommand text
            strSqlCommand = "DELETE FROM [Delivery]"

            ' The connection opens before the parameter names are checked, so a bad name throws
            ' only after a connection has been opened. The Using block still disposes it.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Evaluate any parameters
                For Each asp In aspParams
                    If Not asp.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                    End If
                    alstrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                Next

                'Append any WHERE criteria
                If alstrWhere.Count > 0 Then
                    strSqlCommand &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
                End If

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Parameters whose names were accepted above are attached as given, and each
                    ' one both filters a column and supplies that filter's value.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Delete: Error deleting data from table ""Delivery"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it. No transaction is attached, so if the connection has a pending local transaction,
    ''' SqlCommand raises an error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "DELETE FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Delete: Error deleting data from table ""Delivery"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the same DELETE as the parameter-only overload but on the caller's open connection.
    ''' With no parameters it still removes every row in [Delivery].
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSqlCommand As String

        Dim asp As SqlParameter
        Dim alstrWhere As New List(Of String)

        Try
            'Build SqlCommand text
            strSqlCommand = "DELETE FROM [Delivery]"

            'Evaluate any parameters
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                alstrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            'Append any WHERE criteria
            If alstrWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                ' This method neither opens nor closes the connection. The caller keeps ownership
                ' of it.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Delete: Error deleting data from table ""Delivery"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the delete inside stTransaction, so it takes effect only when the caller commits and is
    ''' undone on rollback. The connection must be the one the transaction belongs to.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As Integer)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "DELETE FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Delete: Error deleting data from table ""Delivery"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional form of the parameter-based delete. The WHERE terms are built exactly as in
    ''' the other overloads, and an empty parameter list empties the table within the transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSqlCommand As String

        Dim asp As SqlParameter
        Dim alstrWhere As New List(Of String)

        Try
            'Build SqlCommand text
            strSqlCommand = "DELETE FROM [Delivery]"

            'Evaluate any parameters
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                alstrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            'Append any WHERE criteria
            If alstrWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Delete: Error deleting data from table ""Delivery"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first in-memory row of dtTable matching all parameters, or Nothing if none
    ''' match. With no parameters the filter string is empty, so Select returns every row and the
    ''' first one comes back.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtDelivery, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrDelivery

        Dim alsrFilter As New List(Of String)

        Try
            Dim asp As SqlParameter
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                ElseIf TypeOf asp.Value Is String Then
                    ' In a Select expression, column names appear without brackets and string
                    ' literals in single quotes. Doubling any embedded quote keeps a value such as
                    ' O'Neil inside the literal.
                    alsrFilter.Add(asp.ParameterName.Substring(1) & " = '" & CStr(asp.Value).Replace("'", "''") & "'")
                ElseIf TypeOf asp.Value Is Boolean Then
                    ' CStr of a Boolean gives "True" or "False", both of which the DataTable
                    ' expression syntax accepts as literals. ParamDeliveryInactive(False) produces
                    ' "DeliveryInactive = False".
                    alsrFilter.Add(asp.ParameterName.Substring(1) & " = " & CStr(CBool(asp.Value)))
                ElseIf TypeOf asp.Value Is Date Then
                    ' Date literals in a Select expression go between '#' marks. The invariant
                    ' culture fixes the month/day order and separators, and the seven fractional
                    ' digits keep the full tick precision for equality tests.
                    alsrFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, asp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", asp.Value))
                ElseIf IsNumeric(asp.Value) Then
                    ' This test comes after the String test, so a string such as "42" is matched
                    ' as text, never as a number. The invariant culture writes decimals with '.',
                    ' so ParamVehicleID(3) gives "VehicleID = 3".
                    alsrFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, asp.ParameterName.Substring(1) & " = {0}", asp.Value))
                ElseIf TypeOf asp.Value Is Guid Then
                    ' A Guid is compared through its quoted string form.
                    alsrFilter.Add(asp.ParameterName.Substring(1) & " = '" & asp.Value.ToString & "'")
                Else
                    ' Any other type ends up here. A Value of Nothing also ends up here, and
                    ' calling GetType on it throws, which the outer handler wraps as well.
                    Throw New ApplicationException("Cannot select by data type '" & asp.Value.GetType.ToString & "' on field [" & asp.ParameterName.Substring(1) & "]")
                End If
            Next

            ' All terms are joined with AND, so a row must satisfy every parameter. Select works
            ' only on rows currently in dtTable and never queries the server.
            Dim adrRows() As clsRalbetoDrDelivery = CType(dtTable.Select(String.Join(" AND ", alsrFilter.ToArray)), clsRalbetoDrDelivery())
            ' Only the first match is returned even when several rows qualify, and the order of
            ' those rows comes from Select, not from any sort.
            If Not (adrRows Is Nothing OrElse adrRows.Length = 0) Then
                Return adrRows(0)
            Else
                Return Nothing
            End If

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.LookupDataRowFromTable: Error filtering data in table ""Delivery"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same filter building as LookupDataRowFromTable, but every matching row is copied into a
    ''' fresh table, which comes back empty when nothing matches.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtDelivery, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDelivery

        Dim alsrFilter As New List(Of String)
        Dim aspParam As SqlParameter

        Try
            'Create return DataTable
            Dim dtReturn As New clsRalbetoDtDelivery

            ' Each parameter becomes a term under the same type rules as the single-row lookup,
            ' including the String-before-numeric order and the error for unsupported types.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ElseIf TypeOf aspParam.Value Is String Then
                    alsrFilter.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    alsrFilter.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
                ElseIf TypeOf aspParam.Value Is Date Then
                    alsrFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    alsrFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    alsrFilter.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim adrRows() As clsRalbetoDrDelivery = CType(dtTable.Select(String.Join(" AND ", alsrFilter.ToArray)), clsRalbetoDrDelivery())
            If Not (adrRows Is Nothing) Then
                For Each drRow As clsRalbetoDrDelivery In adrRows
                    ' ImportRow copies the row's values and RowState into dtReturn. Edits to the
                    ' returned rows therefore do not change dtTable.
                    dtReturn.ImportRow(drRow)
                Next
            End If

            ' The caller owns this new table, which is not attached to any DataSet.
            Return dtReturn

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.LookupDataTableFromTable: Error filtering data in table ""Delivery"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function ParamDeliveryID(ByVal intDeliveryID As Integer) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@DeliveryID", .SqlDbType = SqlDbType.Int, .Value = intDeliveryID}

    End Function

    Friend Shared Function ParamVehicleID(ByVal intVehicleID As Integer) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@VehicleID", .SqlDbType = SqlDbType.Int, .Value = intVehicleID}

    End Function

    Friend Shared Function ParamEmployeeID(ByVal intEmployeeID As Integer) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@EmployeeID", .SqlDbType = SqlDbType.Int, .Value = intEmployeeID}

    End Function

    ''' <summary>
    ''' The Value stays a Date, so the lookups use their '#'-delimited branch. SqlDbType.DateTime
    ''' sets the parameter type used on the server.
    ''' </summary>
    Friend Shared Function ParamDeliveryDate(ByVal dtDeliveryDate As Date) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@DeliveryDate", .SqlDbType = SqlDbType.DateTime, .Value = dtDeliveryDate}

    End Function

    ''' <summary>
    ''' The Value stays a Boolean, so the lookups compare against True or False. SqlDbType.Bit maps
    ''' it to the server's bit type.
    ''' </summary>
    Friend Shared Function ParamDeliveryInactive(ByVal blnDeliveryInactive As Boolean) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@DeliveryInactive", .SqlDbType = SqlDbType.Bit, .Value = blnDeliveryInactive}

    End Function

End Class
