Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecialsProducts

#Region " Methods "

#Region "GetDataRowLike"
    ''' <summary>
    ''' Gets the data row from the "SpecialsProducts" table.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="aspParams">An array of SqlParameter containing search criteria.</param>
    ''' <returns>A "SpecialsProducts" data row or Nothing if not found.</returns>
    ''' <remarks>Should the data not be found, the function will return Nothing.</remarks>
    Friend Shared Function GetDataRowLike( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrSpecialsProducts
        ' Stays Nothing unless at least one row matches the filters.
        Dim rReturnValue As clsRalbetoDrSpecialsProducts = Nothing

        Try
            Dim strCommand As String
            Dim spParameter As SqlParameter
            Dim strFilters As New List(Of String)

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            For Each spParameter In aspParams
                ' The column name is taken from the parameter name, so each parameter must be
                ' named after a column. For example, "@ProductID" filters [ProductID]. A Nothing
                ' element, or a parameter whose name is Nothing, fails here with a
                ' NullReferenceException, which the handler below wraps.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    ' A String value becomes a LIKE pattern, so % and _ in it act as wildcards,
                    ' and a value without them matches only that exact text. Any other value type,
                    ' DBNull.Value included, takes the equality branch, and = does not match NULL
                    ' columns while ANSI_NULLS is on.
                    strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Trim strips every '@' at both ends, so "@SpecialID" becomes "[SpecialID] =
                    ' @SpecialID". The name is placed inside brackets exactly as the caller wrote
                    ' it.
                    strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
                End If
            Next

            ' With no parameters, no WHERE clause is added and every row is read. Several filters
            ' are joined with AND, so a row must satisfy all of them.
            If strFilters.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(strFilters.ToArray(), " AND ")
            End If

            ' If the connection has a pending local transaction, ADO.NET requires the command to
            ' carry that same transaction. So stTransaction must be that transaction, or Nothing
            ' when none is open on the connection.
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' Fifteen seconds, half the SqlCommand default of 30. A slower query raises a
                ' timeout SqlException, which the handler below wraps.
                scCommand.CommandTimeout = 15
                ' AddRange places the caller's SqlParameter objects themselves in this command's
                ' collection. ADO.NET rejects a parameter that another collection still holds, so
                ' passing the same objects to a second call can fail.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDtSpecialsProducts
                        ' Fill opens the connection itself if it is closed and closes it again
                        ' afterwards. A connection that was already open is left open.
                        sdaAdapter.Fill(dtTable)
                        ' Only the first row is returned. With no ORDER BY, SQL Server returns
                        ' matching rows in no fixed order, so when a pattern matches several rows,
                        ' the row chosen can vary.
                        If dtTable.Rows.Count > 0 Then
                            ' The cast requires clsRalbetoDtSpecialsProducts to create rows of type
                            ' clsRalbetoDrSpecialsProducts. Otherwise an InvalidCastException is
                            ' raised and wrapped by the handler below.
                            rReturnValue = CType(dtTable.Rows(0), clsRalbetoDrSpecialsProducts)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Caught ahead of the general handler so that a thread abort passes through unwrapped
            ' rather than as an ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure reaches callers as an ApplicationException with the original
            ' exception as InnerException. This includes the '@' check above, a timeout and a
            ' failed cast.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataRow: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        ' Nothing when no row matched, including when the table is empty.
        Return rReturnValue
    End Function
#End Region

#Region "GetDataRow"
    ''' <summary>
    ''' Gets the data row from the "SpecialsProducts" table.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="intSpecialID">Input parameter.</param>
    ''' <param name="intProductID">Input parameter.</param>
    ''' <returns>A "SpecialsProducts" data row or Nothing if not found.</returns>
    ''' <remarks>Should the data not be found, the function will return Nothing.</remarks>
    Friend Shared Function GetDataRow( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal intSpecialID As Integer, _
                    ByVal intProductID As Integer) As clsRalbetoDrSpecialsProducts
        ' Looks up a single row by the SpecialID and ProductID pair. Both values are bound as
        ' parameters rather than written into the command text.
        Dim rReturnValue As clsRalbetoDrSpecialsProducts = Nothing

        Try
            Dim strCommand As String

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer arguments, matching the
                ' integer key columns the command compares against.
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDtSpecialsProducts
                        sdaAdapter.Fill(dtTable)
                        ' Only the first row fetched is returned, and Nothing when the pair has no
                        ' row.
                        If dtTable.Rows.Count > 0 Then
                            rReturnValue = CType(dtTable.Rows(0), clsRalbetoDrSpecialsProducts)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataRow: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return rReturnValue
    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data table.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <returns>A "SpecialsProducts" data table.</returns>
    ''' <remarks>Should no row be found, the table's Rows collection will contain no items.</remarks>
    Friend Shared Function GetDataTable( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction) As clsRalbetoDtSpecialsProducts
        ' Reads every row of the table, unfiltered and unsorted.
        Dim dtReturnValue As clsRalbetoDtSpecialsProducts

        Try
            Dim strCommand As String

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is created inside Try, so a failure ends the method with an
                    ' exception and the unassigned variable is never returned.
                    dtReturnValue = New clsRalbetoDtSpecialsProducts
                    sdaAdapter.Fill(dtReturnValue)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dtReturnValue
    End Function
#End Region

#Region "GetDataTableSort"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data table.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <returns>A "SpecialsProducts" data table.</returns>
    ''' <remarks>Should no row be found, the table's Rows collection will contain no items.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction) As clsRalbetoDtSpecialsProducts
        ' Reads every row, sorted by the caller's expression after CheckOrderBy has checked it.
        Dim dtReturnValue As clsRalbetoDtSpecialsProducts

        Try
            Dim strCommand As String

            ' CheckOrderBy runs before the command is built. Its ArgumentException is raised
            ' inside Try, so callers receive it as the InnerException of an ApplicationException.
            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturnValue = New clsRalbetoDtSpecialsProducts
                    sdaAdapter.Fill(dtReturnValue)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dtReturnValue
    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data table.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="aspParams">An array of SqlParameter containing search criteria.</param>
    ''' <returns>A "SpecialsProducts" data table.</returns>
    ''' <remarks>Should no row be found, the table's Rows collection will contain no items.</remarks>
    Friend Shared Function GetDataTable( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSpecialsProducts
        ' Exact-match filtering. Unlike the Like variants, every value, String included, is
        ' compared with =.
        Dim dtReturnValue As clsRalbetoDtSpecialsProducts

        Try
            Dim strCommand As String
            Dim spParameter As SqlParameter
            Dim strFilters As New List(Of String)

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Because = is used even for String values, % and _ in them are matched literally.
                strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
            Next

            ' An empty parameter array leaves the query unfiltered, so the whole table is
            ' returned.
            If strFilters.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(strFilters.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturnValue = New clsRalbetoDtSpecialsProducts
                    sdaAdapter.Fill(dtReturnValue)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dtReturnValue
    End Function
#End Region

#Region "GetDataTableSort"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data table.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="aspParams">An array of SqlParameter containing search criteria.</param>
    ''' <returns>A "SpecialsProducts" data table.</returns>
    ''' <remarks>Should no row be found, the table's Rows collection will contain no items.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSpecialsProducts
        ' Exact-match filtering as in GetDataTable, followed by the caller's sort.
        Dim dtReturnValue As clsRalbetoDtSpecialsProducts

        Try
            Dim strCommand As String
            Dim spParameter As SqlParameter
            Dim strFilters As New List(Of String)

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
            Next

            If strFilters.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(strFilters.ToArray(), " AND ")
            End If

            ' ORDER BY has to come after the WHERE clause, so it is appended only once the filters
            ' are in place.
            strCommand = strCommand & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturnValue = New clsRalbetoDtSpecialsProducts
                    sdaAdapter.Fill(dtReturnValue)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dtReturnValue
    End Function
#End Region

#Region "GetDataTableLike"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data table.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="aspParams">An array of SqlParameter containing search criteria.</param>
    ''' <returns>A "SpecialsProducts" data table.</returns>
    ''' <remarks>Should no row be found, the table's Rows collection will contain no items.</remarks>
    Friend Shared Function GetDataTableLike( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSpecialsProducts
        ' Pattern filtering. String values use LIKE and all other values use =, as in
        ' GetDataRowLike, but every matching row is returned.
        Dim dtReturnValue As clsRalbetoDtSpecialsProducts

        Try
            Dim strCommand As String
            Dim spParameter As SqlParameter
            Dim strFilters As New List(Of String)

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParameter.ParameterName)
                Else
                    strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If strFilters.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(strFilters.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturnValue = New clsRalbetoDtSpecialsProducts
                    sdaAdapter.Fill(dtReturnValue)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dtReturnValue
    End Function
#End Region

#Region "GetDataTableLikeSort"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data table.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="aspParams">An array of SqlParameter containing search criteria.</param>
    ''' <returns>A "SpecialsProducts" data table.</returns>
    ''' <remarks>Should no row be found, the table's Rows collection will contain no items.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSpecialsProducts
        ' Same filtering as GetDataTableLike, with the checked sort expression appended last.
        Dim dtReturnValue As clsRalbetoDtSpecialsProducts

        Try
            Dim strCommand As String
            Dim spParameter As SqlParameter
            Dim strFilters As New List(Of String)

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParameter.ParameterName)
                Else
                    strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If strFilters.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(strFilters.ToArray(), " AND ")
            End If

            ' The sort is added after any WHERE clause. An empty parameter array gives an
            ' unfiltered but sorted result.
            strCommand = strCommand & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturnValue = New clsRalbetoDtSpecialsProducts
                    sdaAdapter.Fill(dtReturnValue)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dtReturnValue
    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data table.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="intSpecialID">Input parameter.</param>
    ''' <param name="intProductID">Input parameter.</param>
    ''' <returns>A "SpecialsProducts" data table.</returns>
    ''' <remarks>Should no row be found, the table's Rows collection will contain no items.</remarks>
    Friend Shared Function GetDataTable( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal intSpecialID As Integer, _
                    ByVal intProductID As Integer) As clsRalbetoDtSpecialsProducts
        ' Returns the rows for the SpecialID and ProductID pair as a table. The table is empty
        ' when nothing matches.
        Dim dtReturnValue As clsRalbetoDtSpecialsProducts

        Try
            Dim strCommand As String

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturnValue = New clsRalbetoDtSpecialsProducts
                    sdaAdapter.Fill(dtReturnValue)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dtReturnValue
    End Function
#End Region

#Region "GetDataTableSort"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data table.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="intSpecialID">Input parameter.</param>
    ''' <param name="intProductID">Input parameter.</param>
    ''' <returns>A "SpecialsProducts" data table.</returns>
    ''' <remarks>Should no row be found, the table's Rows collection will contain no items.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal intSpecialID As Integer, _
                    ByVal intProductID As Integer) As clsRalbetoDtSpecialsProducts
        ' Same key lookup as the previous GetDataTable, with the checked sort expression appended
        ' after the WHERE clause.
        Dim dtReturnValue As clsRalbetoDtSpecialsProducts

        Try
            Dim strCommand As String

            ' The sort expression is the only text joined into this command; the two keys stay
            ' bound parameters.
            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturnValue = New clsRalbetoDtSpecialsProducts
                    sdaAdapter.Fill(dtReturnValue)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dtReturnValue
    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data set.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <returns>A "SpecialsProducts" data set.</returns>
    ''' <remarks>Should no data be found, the tables will contain no rows.</remarks>
    Friend Shared Function GetDataSet( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpecialsProducts
        ' Reads every row into a new clsRalbetoDsSpecialsProducts instance.
        Dim dsReturnValue As clsRalbetoDsSpecialsProducts

        Try
            Dim strCommand As String

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsReturnValue = New clsRalbetoDsSpecialsProducts
                    ' Rows go into the data set's table named "SpecialsProducts". If the data set
                    ' has no table of that name, Fill creates one.
                    sdaAdapter.Fill(dsReturnValue, "SpecialsProducts")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dsReturnValue
    End Function
#End Region

#Region "GetDataSetSort"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data set.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <returns>A "SpecialsProducts" data set.</returns>
    ''' <remarks>Should no data be found, the tables will contain no rows.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpecialsProducts
        ' Same as GetDataSet, with the rows sorted by the checked expression.
        Dim dsReturnValue As clsRalbetoDsSpecialsProducts

        Try
            Dim strCommand As String

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsReturnValue = New clsRalbetoDsSpecialsProducts
                    sdaAdapter.Fill(dsReturnValue, "SpecialsProducts")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dsReturnValue
    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data set.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="aspParams">An array of SqlParameter containing search criteria.</param>
    ''' <returns>A "SpecialsProducts" data set.</returns>
    ''' <remarks>Should no data be found, the tables will contain no rows.</remarks>
    Friend Shared Function GetDataSet( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecialsProducts
        ' Exact-match filtering into a data set. String values are compared with = here as well.
        Dim dsReturnValue As clsRalbetoDsSpecialsProducts

        Try
            Dim strCommand As String
            Dim spParameter As SqlParameter
            Dim strFilters As New List(Of String)

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The column name again comes from the parameter name with its '@' trimmed off, so
                ' "@SpecialID" filters [SpecialID].
                strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
            Next

            If strFilters.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(strFilters.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsReturnValue = New clsRalbetoDsSpecialsProducts
                    sdaAdapter.Fill(dsReturnValue, "SpecialsProducts")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dsReturnValue
    End Function
#End Region

#Region "GetDataSetSort"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data set.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="aspParams">An array of SqlParameter containing search criteria.</param>
    ''' <returns>A "SpecialsProducts" data set.</returns>
    ''' <remarks>Should no data be found, the tables will contain no rows.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecialsProducts
        ' Exact-match filtering into a data set, with the checked sort expression appended after
        ' the filters.
        Dim dsReturnValue As clsRalbetoDsSpecialsProducts

        Try
            Dim strCommand As String
            Dim spParameter As SqlParameter
            Dim strFilters As New List(Of String)

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
            Next

            If strFilters.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(strFilters.ToArray(), " AND ")
            End If

            ' Appended after the optional WHERE clause. A checked but empty expression is still
            ' appended after "ORDER BY".
            strCommand = strCommand & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsReturnValue = New clsRalbetoDsSpecialsProducts
                    sdaAdapter.Fill(dsReturnValue, "SpecialsProducts")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dsReturnValue
    End Function
#End Region

#Region "GetDataSetLike"
    ''' <summary>
    ''' Gets the "SpecialsProducts" data set.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection object to be used for the command.</param>
    ''' <param name="stTransaction">The SqlTransaction object to be used for the command.</param>
    ''' <param name="aspParams">An array of SqlParameter containing search criteria.</param>
    ''' <returns>A "SpecialsProducts" data set.</returns>
    ''' <remarks>Should no data be found, the tables will contain no rows.</remarks>
    Friend Shared Function GetDataSetLike( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecialsProducts
        ' Pattern filtering into a data set. String values use LIKE and all others use =.
        Dim dsReturnValue As clsRalbetoDsSpecialsProducts

        Try
            Dim strCommand As String
            Dim spParameter As SqlParameter
            Dim strFilters As New List(Of String)

            strCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The value's runtime type, not its SqlDbType, decides between LIKE and =. A
                ' numeric ID passed as a String is therefore matched as a pattern.
                If TypeOf spParameter.Value Is String Then
                    strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParameter.ParameterName)
                Else
                    strFilters.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If strFilters.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(strFilters.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsReturnValue = New clsRalbetoDsSpecialsProducts
                    ' As in the other data set methods, the rows land in the table named
                    ' "SpecialsProducts".
                    sdaAdapter.Fill(dsReturnValue, "SpecialsProducts")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)

        End Try

        Return dsReturnValue
    End Function
#End Region

#Region "CheckOrderBy"
#End Region

#End Region

End Class
