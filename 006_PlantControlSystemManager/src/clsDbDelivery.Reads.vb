' Reads the six columns of the Delivery table from SQL Server into the typed row, table and data
' set classes clsDrDelivery, clsDtDelivery and clsDsDelivery. Each reader builds one SELECT text
' and may add two clauses to it: a WHERE clause built from the names of caller-supplied
' SqlParameter objects, and an ORDER BY clause vetted by CheckedDeliveryOrderBy. The WHERE tests
' use equality, or LIKE for string values in the Like variants. The reader then opens its own
' connection from Connection.PcsConnectionString and fills the result through a SqlDataAdapter. No
' state is shared between calls, and failures other than thread aborts come back as
' ApplicationException with the original kept as InnerException.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbDelivery

#Region "SELECT functions"

#Region "GetDataRow overloads"
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrDelivery

        Dim drReturn As clsDrDelivery = Nothing
        Dim strSQL As String
        Try
            ' Initialise parameter list
            Dim lstParams As New List(Of String)
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery]"
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before any SQL is sent, so one badly named parameter aborts
                ' the whole call; its ApplicationException is then wrapped again by the catch
                ' below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends to form the bracketed column name, while the
                ' untouched name stays in the text as the placeholder that the bound parameter
                ' fills.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If lstParams.Count > 0 Then
                ' Two parameters give WHERE [fldOperatorCode] = @fldOperatorCode AND
                ' [fldCustomerID] = @fldCustomerID, so only rows meeting every condition are
                ' returned.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened explicitly, so Fill leaves it open afterwards; the
                ' Using block still disposes it if anything below throws.
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    ' The timeout is in seconds; a longer-running query raises a SqlException,
                    ' which the catch wraps like any other failure.
                    cmdDb.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are bound here and supply the values
                    ' for the placeholders written into the WHERE text, so their names must match
                    ' those placeholders exactly.
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        Using dtDb As New clsDtDelivery
                            ' Fill loads into the typed table, so its rows are created by
                            ' clsDtDelivery rather than as plain DataRow objects.
                            daDb.Fill(dtDb)
                            If dtDb.Rows.Count > 0 Then
                                ' The cast holds only if clsDtDelivery builds its rows as
                                ' clsDrDelivery. The row is returned after its table has left the
                                ' Using block, so callers receive a row whose table has been
                                ' disposed.
                                drReturn = CType(dtDb.Rows(0), clsDrDelivery)
                            End If
                        End Using
                    End Using
                End Using

                ' Closes on the success path; on an exception the enclosing Using disposes the
                ' connection instead.
                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so code handling the abort
            ' still sees its own exception type.
            Throw
        Catch ex As Exception
            ' Every other failure, including the '@' check, becomes an ApplicationException whose
            ' message names the table and keeps the original error text.
            Throw New ApplicationException("clsDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrDelivery

        Dim drReturn As clsDrDelivery = Nothing
        Dim strSQL As String
        Try
            ' Initialise parameter list
            Dim lstParams As New List(Of String)
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the runtime type of Value, not on SqlDbType. Nothing and
                ' DBNull.Value therefore take the = branch, and under SQL Server's default
                ' ANSI_NULLS setting = NULL matches no rows.
                If TypeOf (spParam.Value) Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    ' Binding follows the same rule as for equality: each placeholder in the text
                    ' must have a parameter of the same name.
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        Using dtDb As New clsDtDelivery
                            daDb.Fill(dtDb)
                            If dtDb.Rows.Count > 0 Then
                                ' With a pattern several rows may match; only the first returned
                                ' is kept.
                                drReturn = CType(dtDb.Rows(0), clsDrDelivery)
                            End If
                        End Using
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function
#End Region   ' GetDataRow overloads

    ''' <summary>
    ''' Fetches the row whose fldDeliveryID equals the given key, or Nothing if none exists. A Long
    ''' argument binds to this overload rather than the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldDeliveryID As Long) As clsDrDelivery

        Dim drReturn As clsDrDelivery = Nothing
        Dim strSQL As String
        Try
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery] " & _
                     "WHERE [fldDeliveryID] = @fldDeliveryID"
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long, which fills the fixed
                    ' @fldDeliveryID placeholder.
                    cmdDb.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        Using dtDb As New clsDtDelivery
                            daDb.Fill(dtDb)
                            If dtDb.Rows.Count > 0 Then
                                ' If the key matches more than one row, only the first returned is
                                ' kept.
                                drReturn = CType(dtDb.Rows(0), clsDrDelivery)
                            End If
                        End Using
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        ' Reaching this point means the query ran; Nothing here means the key was not found.
        Return drReturn

    End Function

#Region "GetDataTable overloads"
    ''' <summary>
    ''' Loads every Delivery row, in no guaranteed order, into a new clsDtDelivery. When the table
    ''' has no rows, an empty table comes back, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtDelivery

        ' Left unassigned here. It is set before Fill, and every failure path throws, so the
        ' Return below never sees it unset.
        Dim dtReturn As clsDtDelivery
        Dim strSQL As String
        Try
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery]"
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dtReturn = New clsDtDelivery
                        ' Fill adds rows to the typed table's own columns and returns without
                        ' error when the query yields none.
                        daDb.Fill(dtReturn)
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Same thread-abort rule as in GetDataRow: rethrown, not wrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Same as GetDataTable() with the rows sorted. strOrderBy becomes SQL text only through
    ''' CheckedDeliveryOrderBy, which runs while the text is built, so a refused clause fails before
    ''' any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtDelivery

        Dim dtReturn As clsDtDelivery
        Dim strSQL As String
        Try
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery] ORDER BY " & CheckedDeliveryOrderBy(strOrderBy)
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dtReturn = New clsDtDelivery
                        daDb.Fill(dtReturn)
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Returns every row matching the AND of column = value tests, or an empty table. A bare call
    ''' with no arguments binds to the parameterless GetDataTable, so this path runs unfiltered only
    ''' when an empty array is passed explicitly.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery

        Dim dtReturn As clsDtDelivery
        Dim strSQL As String
        Try
            ' Initialise parameter list
            Dim lstParams As New List(Of String)
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If lstParams.Count > 0 Then
                ' The WHERE clause is added only when at least one parameter was given, since an
                ' empty Join would leave a bare WHERE.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dtReturn = New clsDtDelivery
                        ' The rows are loaded into a table created here, so nothing is merged with
                        ' earlier results.
                        daDb.Fill(dtReturn)
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Combines the equality filter with a checked sort. A call with only a string binds to the
    ''' one-argument GetDataTableSort instead.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery

        Dim dtReturn As clsDtDelivery
        Dim strSQL As String
        Try
            ' Initialise parameter list
            Dim lstParams As New List(Of String)
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' SQL requires ORDER BY after WHERE, so the sort text is appended only after the
            ' conditions are complete, giving "... WHERE [fldCustomerID] = @fldCustomerID ORDER BY
            ' " followed by whatever CheckedDeliveryOrderBy returns.
            strSQL &= " ORDER BY " & CheckedDeliveryOrderBy(strOrderBy)
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    ' The sort text is plain SQL and needs no binding; only the filter
                    ' placeholders are filled from aspParams.
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dtReturn = New clsDtDelivery
                        daDb.Fill(dtReturn)
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery

        Dim dtReturn As clsDtDelivery
        Dim strSQL As String
        Try
            ' Initialise parameter list
            Dim lstParams As New List(Of String)
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter is judged on its own, so one call can mix LIKE and = conditions,
                ' all joined by AND.
                If TypeOf (spParam.Value) Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dtReturn = New clsDtDelivery
                        daDb.Fill(dtReturn)
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Pattern filter plus checked sort. The sort clause is validated only after every parameter
    ''' name has passed its '@' check.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery

        Dim dtReturn As clsDtDelivery
        Dim strSQL As String
        Try
            ' Initialise parameter list
            Dim lstParams As New List(Of String)
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' Appended after the LIKE/= conditions so the statement stays in WHERE-then-ORDER BY
            ' order.
            strSQL &= " ORDER BY " & CheckedDeliveryOrderBy(strOrderBy)
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dtReturn = New clsDtDelivery
                        daDb.Fill(dtReturn)
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
#End Region   ' GetDataTable overloads

    ''' <summary>
    ''' Key lookup that returns a table instead of a single row. The table is empty, not Nothing,
    ''' when the key is absent.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldDeliveryID As Long) As clsDtDelivery

        Dim dtReturn As clsDtDelivery
        Dim strSQL As String
        Try
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery] " & _
                     "WHERE [fldDeliveryID] = @fldDeliveryID"
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    ' The key travels as a bound value and is never written into the SQL text.
                    cmdDb.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dtReturn = New clsDtDelivery
                        daDb.Fill(dtReturn)
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Key lookup with a checked sort. The arguments come sort first, then key, and a String plus a
    ''' Long binds here rather than to the ParamArray sort overload.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldDeliveryID As Long) As clsDtDelivery

        Dim dtReturn As clsDtDelivery
        Dim strSQL As String
        Try
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery] " & _
                     "WHERE [fldDeliveryID] = @fldDeliveryID ORDER BY " & CheckedDeliveryOrderBy(strOrderBy)
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    ' The parameter is bound after the statement text, including its ORDER BY, has
                    ' already been built and checked.
                    cmdDb.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)

                    ' Retrieve database record
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dtReturn = New clsDtDelivery
                        daDb.Fill(dtReturn)
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

#Region "GetDataSet overloads"
    ''' <summary>
    ''' Loads every row into the table named "Delivery" inside a new clsDsDelivery. Fill uses a
    ''' table of that name if the data set already defines one and adds it otherwise.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsDelivery

        Dim dsReturn As clsDsDelivery
        Dim strSQL As String
        Try
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery]"
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30

                    ' Retrieve database records
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dsReturn = New clsDsDelivery
                        ' The name passed to Fill decides which table receives the rows. A
                        ' different name would load into a separate table and leave any predefined
                        ' Delivery table empty.
                        daDb.Fill(dsReturn, "Delivery")
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    ''' <summary>
    ''' Data set form of GetDataTableSort, with the same clause check before the connection opens.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsDelivery

        Dim dsReturn As clsDsDelivery
        Dim strSQL As String
        Try
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery] ORDER BY " & CheckedDeliveryOrderBy(strOrderBy)
            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30

                    ' Retrieve database records
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dsReturn = New clsDsDelivery
                        ' Same target table name as in GetDataSet, so sorted and unsorted results
                        ' land in the same place within the data set.
                        daDb.Fill(dsReturn, "Delivery")
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery

        Dim dsReturn As clsDsDelivery
        Dim strSQL As String
        Try
            ' Initialise parameter list
            Dim lstParams As New List(Of String)
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If lstParams.Count > 0 Then
                ' As in the other readers, the conditions are joined by AND and the WHERE keyword
                ' appears only when at least one condition exists.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Retrieve database records
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dsReturn = New clsDsDelivery
                        ' The rows arrive in a fresh data set, so nothing from an earlier call is
                        ' merged in.
                        daDb.Fill(dsReturn, "Delivery")
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    ''' <summary>
    ''' Data set form of the filtered, sorted read; the filter text is built first and the checked
    ''' sort is appended after it.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery

        Dim dsReturn As clsDsDelivery
        Dim strSQL As String
        Try
            ' Initialise parameter list
            Dim lstParams As New List(Of String)
            ' Initialise SQL statement
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                     "FROM [Delivery]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' Appended last so that ORDER BY follows WHERE.
            strSQL &= " ORDER BY " & CheckedDeliveryOrderBy(strOrderBy)

            ' Open database connection
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                ' Setup SQL command object
                Using cmdDb As New SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Retrieve database records
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dsReturn = New clsDsDelivery
                        ' Fill runs a single SELECT, so only the Delivery table of the data set
                        ' receives rows.
                        daDb.Fill(dsReturn, "Delivery")
                    End Using
                End Using

                cnDb.Close()

            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

#End Region   ' GetDataSet overloads

#End Region   ' SELECT functions

    ' Only column names, brackets, dots, commas and spaces (with ASC/DESC) may form a sort clause
    Private Shared Function CheckedDeliveryOrderBy(ByVal strOrderBy As String) As String
        ' The pattern admits only a comma-separated list of names, plain or bracketed and optionally dotted,
        ' each optionally followed by ASC or DESC. So "[fldDeliveryDespatchDate] DESC, fldDeliveryID" passes,
        ' while text holding a semicolon, quote, parenthesis, hyphen or any other word is refused.
        Dim strItem As String = "(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?"
        ' Nothing skips the test and goes straight to OrderByTerm. An empty or all-blank string
        ' satisfies the pattern because the whole list is optional. "Delivery.fldDeliveryID asc"
        ' passes through the dotted form and IgnoreCase, while "fldDeliveryID DESC DESC" and a
        ' trailing comma both fail.
        If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:" & strItem & "(?:\s*,\s*" & strItem & ")*)?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' When raised inside a reader, this exception is caught there and wrapped once more,
            ' so the caller finds it as the InnerException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The readers append this return value after ORDER BY, so any text it produces becomes
        ' part of the executed statement.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
