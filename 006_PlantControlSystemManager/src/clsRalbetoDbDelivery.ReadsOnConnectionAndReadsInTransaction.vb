' Reads rows of the Delivery table through SqlClient and returns them as the typed dataset, typed
' table or a single typed row. Every method builds a SELECT with the same five columns and
' optionally adds a WHERE clause, either from a DeliveryID or from caller-supplied SqlParameter
' objects whose names double as column names. Some methods also add an ORDER BY clause from
' CheckDeliveryOrderBy. The query runs through a SqlDataAdapter with a 15-second timeout. The
' DataRow and DataTable variants take a SqlTransaction so they can read inside work the caller
' already has open on the same connection. Any failure except a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDelivery

#Region " Methods "

#Region " Get Records - Overloaded "

    ''' <summary>
    ''' Returns a new typed dataset whose "Delivery" table holds the rows matching all supplied
    ''' parameters. String-valued parameters are matched with LIKE, so the caller supplies any % or
    ''' _ wildcards in the value itself. Every other value is matched with "=". With no parameters
    ''' the query has no WHERE clause and returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsDelivery

        Try

            ' Collects one condition per parameter; they are joined with AND after the loop.
            Dim astrWhere As New List(Of String)

            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery]"

            ' Each parameter name, minus its '@', is used as a bracketed column name, so the names
            ' must match Delivery columns for the query to run.
            For Each spParam As SqlParameter In aspParams

                ' This is thrown inside the Try, so the caller receives it wrapped in the
                ' ApplicationException built in the general Catch below, not as a bare exception.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The decision depends only on the runtime type of Value. A Nothing or DBNull
                ' value is not a String, so it takes the "=" branch.
                If TypeOf spParam.Value Is String Then
                    ' Example: a parameter named "@EmployeeID" with a String value produces
                    ' "[EmployeeID] LIKE @EmployeeID". Trim removes every leading and trailing
                    ' '@', so a name like "@@EmployeeID" still yields [EmployeeID].
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Example: a parameter named "@VehicleID" with the Int32 value 7 produces
                    ' "[VehicleID] = @VehicleID". The value itself stays in the parameter and is
                    ' never written into the SQL text.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Example: the two conditions above give " WHERE [EmployeeID] LIKE @EmployeeID AND
            ' [VehicleID] = @VehicleID", in the order the parameters were passed.
            If astrWhere.Count > 0 Then sSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(sSQL, scConnection)

                ' Measured in seconds. A query running longer than 15 seconds raises a
                ' SqlException, which the general Catch wraps.
                scCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached to this command. SqlClient
                ' rejects a parameter that already belongs to another command's collection, so
                ' each call needs parameters not attached elsewhere.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' The typed dataset is created just before Fill, so on any failure the
                    ' function exits through the Catch rather than returning a partly built
                    ' dataset.
                    GetDataSetLike = New clsRalbetoDsDelivery
                    ' Fill opens the connection if it is closed and closes it again afterwards. An
                    ' already open connection is left open. Rows go into the dataset's table named
                    ' "Delivery".
                    sdaDataAdapter.Fill(GetDataSetLike, "Delivery")

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged so it is not wrapped like ordinary failures
            ' below.
            Throw

        Catch Exp As Exception

            ' The inner exception is kept, so callers can still inspect the original SqlException
            ' or validation error behind the message.
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataSetLike, with String values matched by LIKE and other values by "=", but
    ''' appends an ORDER BY built from strOrderBy. strOrderBy is the first argument because a
    ''' ParamArray must come last.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsDelivery

        Try

            Dim astrWhere As New List(Of String)

            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    ' Same rule as the unsorted variant: a String value gives LIKE, so "%" or "_"
                    ' in the value act as wildcards.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If astrWhere.Count > 0 Then sSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' Appended after any WHERE clause, as SQL requires. Whatever CheckDeliveryOrderBy
            ' returns goes into the SQL text as is, so its result must be a valid ORDER BY list
            ' for the five selected columns.
            sSQL &= " ORDER BY " & CheckDeliveryOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(sSQL, scConnection)

                scCommand.CommandTimeout = 15
                ' The parameters are added only after the SQL text is final. Their names must
                ' match the placeholders written in the loop above.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataSetLikeSort = New clsRalbetoDsDelivery
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "Delivery")

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns a typed dataset holding the Delivery row with this ID. With a unique key this is at
    ''' most one row, and an unknown ID gives an empty "Delivery" table rather than an error.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intDeliveryID As Int32) As clsRalbetoDsDelivery

        Try

            'Get records from database
            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery] WHERE " & _
                                 "[DeliveryID] = @DeliveryID"

            Using scCommand As New SqlCommand(sSQL, scConnection)

                scCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Int32 argument, so the comparison is
                ' against an integer parameter.
                scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataSet = New clsRalbetoDsDelivery
                    sdaDataAdapter.Fill(GetDataSet, "Delivery")

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Same single-ID query as GetDataSet, followed by ORDER BY. The sort only matters if
    ''' DeliveryID can match more than one row.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intDeliveryID As Int32) As clsRalbetoDsDelivery

        Try

            'Get records from database
            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery] WHERE " & _
                                 "[DeliveryID] = @DeliveryID " & _
                                 "ORDER BY " & CheckDeliveryOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(sSQL, scConnection)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataSetSort = New clsRalbetoDsDelivery
                    sdaDataAdapter.Fill(GetDataSetSort, "Delivery")

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same ID query as GetDataSet and returns the dataset. Only the name in the error
    ''' message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intDeliveryID As Int32) As clsRalbetoDsDelivery

        Try

            'Get records from database
            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery] WHERE " & _
                                 "[DeliveryID] = @DeliveryID"

            Using scCommand As New SqlCommand(sSQL, scConnection)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetRecord = New clsRalbetoDsDelivery
                    sdaDataAdapter.Fill(GetRecord, "Delivery")

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Unlike the Like variants, every parameter is compared with "=", including String values, so
    ''' text must match exactly. With no parameters, all rows are returned.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsDelivery

        Try

            Dim astrWhere As New List(Of String)

            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Append to where clause
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If astrWhere.Count > 0 Then sSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(sSQL, scConnection)

                scCommand.CommandTimeout = 15
                ' The same parameter objects named in the WHERE conditions supply the values. A
                ' value of DBNull still produces "= @Name".
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetRecord = New clsRalbetoDsDelivery
                    sdaDataAdapter.Fill(GetRecord, "Delivery")

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Builds the same query as GetDataSetLike: String values become LIKE, everything else "=". The
    ''' result is the whole filtered dataset, not only the first match.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsDelivery

        Try

            Dim astrWhere As New List(Of String)

            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If astrWhere.Count > 0 Then sSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(sSQL, scConnection)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetRecordLike = New clsRalbetoDsDelivery
                    sdaDataAdapter.Fill(GetRecordLike, "Delivery")

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first row of the unfiltered Delivery table, or Nothing when the table is empty.
    ''' There is no ORDER BY, so which row comes first is up to SQL Server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrDelivery

        ' Set up front so that the zero-row case falls through the If below and returns Nothing.
        GetDataRow = Nothing

        Try

            'Get records from database
            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery]"

            ' The transaction is attached to the command. SqlClient requires this when the
            ' connection has a pending transaction, and it must be that connection's transaction.
            ' Nothing is accepted when none is pending.
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' The table is disposed at the end of the Using, while the returned row still
                    ' refers to it.
                    Using sdtDataTable As New clsRalbetoDtDelivery

                        ' Fills the typed table directly rather than through a dataset, so no
                        ' table name is needed.
                        sdaDataAdapter.Fill(sdtDataTable)

                        If sdtDataTable.Rows.Count > 0 Then

                            ' DataRowCollection returns a plain DataRow, so this assignment is an
                            ' implicit narrowing conversion to the typed row class.
                            Dim sdrCurrent As clsRalbetoDrDelivery = sdtDataTable.Rows(0)
                            GetDataRow = sdrCurrent

                        End If 'If sdtDataTable.Rows.Count > 0 Then

                    End Using

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first row matching all parameters by exact "=" comparison inside the caller's
    ''' transaction, or Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrDelivery

        GetDataRow = Nothing

        Try

            Dim astrWhere As New List(Of String)

            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery]"

            For Each spParam As SqlParameter In aspParams

                ' As in the other methods, this validation error is wrapped by the general Catch,
                ' so the caller sees the "GetDataRow" message prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Append to where clause
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If astrWhere.Count > 0 Then sSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' Parameters are attached to the transaction-bound command, so the read sees
                ' uncommitted changes made earlier in the same transaction.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Using sdtDataTable As New clsRalbetoDtDelivery

                        sdaDataAdapter.Fill(sdtDataTable)

                        ' Only the first matching row is kept. With several matches and no ORDER
                        ' BY, which one is returned is not fixed.
                        If sdtDataTable.Rows.Count > 0 Then

                            Dim sdrCurrent As clsRalbetoDrDelivery = sdtDataTable.Rows(0)
                            GetDataRow = sdrCurrent

                        End If 'If sdtDataTable.Rows.Count > 0 Then

                    End Using

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' The LIKE counterpart of the parameterised GetDataRow. String values are pattern-matched and
    ''' other values compared with "=". Only the first match is returned, or Nothing if there is
    ''' none.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrDelivery

        GetDataRowLike = Nothing

        Try

            Dim astrWhere As New List(Of String)

            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    ' Example: "@EmployeeID" with value "12%" matches any row whose EmployeeID
                    ' text starts with "12". Only the first such row survives below.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If astrWhere.Count > 0 Then sSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Using sdtDataTable As New clsRalbetoDtDelivery
                        ' The same fill-then-first-row sequence as GetDataRow. An empty result
                        ' leaves the Nothing set at the top.
                        sdaDataAdapter.Fill(sdtDataTable)
                        If sdtDataTable.Rows.Count > 0 Then
                            Dim sdrCurrent As clsRalbetoDrDelivery = sdtDataTable.Rows(0)
                            GetDataRowLike = sdrCurrent
                        End If 'If sdtDataTable.Rows.Count > 0 Then
                    End Using

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Looks up one row by DeliveryID inside the caller's transaction. It returns the typed row, or
    ''' Nothing when the ID is not present.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As Int32) As clsRalbetoDrDelivery

        GetDataRow = Nothing

        Try

            'Get records from database
            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery] WHERE " & _
                                 "[DeliveryID] = @DeliveryID"

            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' The ID travels as a parameter, so only the placeholder "@DeliveryID" appears in
                ' the SQL text.
                scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Using sdtDataTable As New clsRalbetoDtDelivery

                        sdaDataAdapter.Fill(sdtDataTable)

                        ' Zero rows means the ID does not exist (or is not visible to this
                        ' transaction), and the function returns Nothing without raising an error.
                        If sdtDataTable.Rows.Count > 0 Then

                            Dim sdrCurrent As clsRalbetoDrDelivery = sdtDataTable.Rows(0)
                            GetDataRow = sdrCurrent

                        End If 'If sdtDataTable.Rows.Count > 0 Then

                    End Using

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns every Delivery row as a typed table within the caller's transaction. An empty table
    ''' is returned, not Nothing, when there are no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtDelivery

        Try

            'Get records from database
            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery]"

            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' The table is created before Fill and returned to the caller, so unlike
                    ' GetDataRow it is not disposed here.
                    GetDataTable = New clsRalbetoDtDelivery
                    sdaDataAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns all rows, ordered by whatever CheckDeliveryOrderBy yields for strOrderBy, inside the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtDelivery

        Try

            'Get records from database
            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery] " & _
                                 "ORDER BY " & CheckDeliveryOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataTableSort = New clsRalbetoDtDelivery
                    sdaDataAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns a typed table of all rows whose columns equal the named parameters, using exact "="
    ''' for every value including strings, read through the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtDelivery

        Try

            Dim astrWhere As New List(Of String)

            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Append to where clause
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Example: "@VehicleID" = 3 and "@DeliveryInactive" = False give " WHERE [VehicleID] =
            ' @VehicleID AND [DeliveryInactive] = @DeliveryInactive".
            If astrWhere.Count > 0 Then sSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataTable = New clsRalbetoDtDelivery
                    sdaDataAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Combines the exact-match parameter filter with an ORDER BY, and runs inside the caller's
    ''' transaction. The sort string comes first because the ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtDelivery

        Try

            Dim astrWhere As New List(Of String)

            Dim sSQL As String = "SELECT " & _
                                 "[DeliveryID], " & _
                                 "[VehicleID], " & _
                                 "[EmployeeID], " & _
                                 "[DeliveryDate], " & _
                                 "[DeliveryInactive] " & _
                                 "FROM [Delivery]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Append to where clause
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If astrWhere.Count > 0 Then sSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' Added after the WHERE clause is joined, so the statement reads SELECT … FROM
            ' [Delivery] WHERE … ORDER BY ….
            sSQL &= " ORDER BY " & CheckDeliveryOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataTableSort = New clsRalbetoDtDelivery
                    ' Rows arrive in the requested order and are added to the typed table in that
                    ' order.
                    sdaDataAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            Throw

        Catch Exp As Exception

            ' Wrapping here covers failures from CheckDeliveryOrderBy, parameter validation, the
            ' timeout and SQL errors alike.
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#End Region

End Class
