Option Strict On

Imports System.Data.SqlClient



Partial Friend NotInheritable Class clsDbSalesShift

#Region "Select Functions"

Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift
    Try
        ' This runs inside the Try, so a rejected sort clause reaches the caller wrapped in the
        ' ApplicationException below.
        CheckOrderBy(strOrderBy)
        ' Declare local variables
        Dim strSQL As String
        Dim aspParam As SqlClient.SqlParameter
        Dim lstrWhere As New List(Of String)

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift]"

        ' Loop through the parameters
        For Each aspParam In aspParams
            ' Ensure the parameter is starting with an @ symbol
            If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

            ' Add the parameter to the WHERE clause
            lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
        Next

        ' Add the WHERE clause to the SQL statement if there are parameters being used
        If lstrWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
        End If

        ' strOrderBy goes into the SQL text as given. CheckOrderBy above is what limits it to
        ' listed columns and directions.
        strSQL &= " ORDER BY " & strOrderBy

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            ' The timeout is in seconds. A timeout raises a SqlException from Fill, and the Catch
            ' below wraps it.
            scCommand.CommandTimeout = 30
            ' A SqlParameter can belong to only one command's parameter collection, so callers
            ' need to pass parameter objects not already added to another command.
            scCommand.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDtSalesShift()
                ' Fill opens the connection if it is closed and closes it again afterwards, but
                ' leaves an already open connection open. No matching rows gives an empty table,
                ' not an error.
                sdaAdapter.Fill(dt)
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        ' Every table variant reports "GetDataTable" in this message. The underlying exception is
        ' kept as InnerException.
        Throw New System.ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Parameters whose value is a String are matched with LIKE, all others with "=". The caller
''' supplies any wildcards: "%PC%" finds names containing PC, while a string with no wildcard must
''' match the whole value.
''' </summary>
Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift
    Try
        ' Declare local variables
        Dim strSQL As String
        Dim aspParam As SqlClient.SqlParameter
        Dim lstrWhere As New List(Of String)

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift]"

        ' Loop through the parameters
        For Each aspParam In aspParams
            ' Ensure the parameter is starting with an @ symbol
            If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

            ' The choice depends on the runtime type of Value, not on DbType. A DBNull, date or
            ' numeric value takes the "=" branch.
            If TypeOf aspParam.Value Is String Then
                ' Add the parameter to the WHERE clause
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
            Else
                ' Add the parameter to the WHERE clause
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            End If
        Next

        ' Add the WHERE clause to the SQL statement if there are parameters being used
        If lstrWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
        End If

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDtSalesShift()
                sdaAdapter.Fill(dt)
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Filters the same way as GetDataTableLike and adds a checked ORDER BY after the WHERE clause.
''' </summary>
Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift
    Try
        CheckOrderBy(strOrderBy)
        ' Declare local variables
        Dim strSQL As String
        Dim aspParam As SqlClient.SqlParameter
        Dim lstrWhere As New List(Of String)

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift]"

        ' Loop through the parameters
        For Each aspParam In aspParams
            ' Ensure the parameter is starting with an @ symbol
            If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

            ' String values become LIKE conditions and the rest use "=", as in GetDataTableLike.
            If TypeOf aspParam.Value Is String Then
                ' Add the parameter to the WHERE clause
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
            Else
                ' Add the parameter to the WHERE clause
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            End If
        Next

        ' Add the WHERE clause to the SQL statement if there are parameters being used
        If lstrWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
        End If

        strSQL &= " ORDER BY " & strOrderBy

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDtSalesShift()
                sdaAdapter.Fill(dt)
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Looks up shifts by ID. The Int64 argument is sent as a bigint parameter, and the table has zero
''' rows when no shift has that ID.
''' </summary>
Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSalesShiftID As Int64) As clsDtSalesShift
    Try
        ' Declare local variables
        Dim strSQL As String

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift] " & _
            "WHERE [fldSalesShiftID] = @fldSalesShiftID"
        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDtSalesShift()
                sdaAdapter.Fill(dt)
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Runs the same query as GetDataTable by ID, with the sort clause checked first.
''' </summary>
Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSalesShiftID As Int64) As clsDtSalesShift
    Try
        CheckOrderBy(strOrderBy)
        ' Declare local variables
        Dim strSQL As String

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift] " & _
            "WHERE [fldSalesShiftID] = @fldSalesShiftID " & _
            "ORDER BY " & strOrderBy

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDtSalesShift()
                sdaAdapter.Fill(dt)
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Returns every row of SalesShift with no filter and no ORDER BY, so row order is whatever the
''' server returns.
''' </summary>
Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsSalesShift
    Try
        ' Declare local variables
        Dim strSQL As String

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift]"
        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDsSalesShift()
                ' Fill puts the rows in the dataset table with this name and creates that table if
                ' the dataset has none. The name therefore has to match the table the dataset
                ' class defines.
                sdaAdapter.Fill(dt, "SalesShift")
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        ' Every dataset variant reports "GetDataSet" in this message, with the underlying
        ' exception kept as InnerException.
        Throw New System.ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Returns all rows in the order given by a checked sort clause.
''' </summary>
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsSalesShift
    Try
        CheckOrderBy(strOrderBy)
        ' Declare local variables
        Dim strSQL As String

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift] ORDER BY " & strOrderBy

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDsSalesShift()
                sdaAdapter.Fill(dt, "SalesShift")
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Uses exact-match filters with the same naming rule as GetDataTableSort and returns a dataset.
''' With no parameters every row is returned.
''' </summary>
Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSalesShift
    Try
        ' Declare local variables
        Dim strSQL As String
        Dim aspParam As SqlClient.SqlParameter
        Dim lstrWhere As New List(Of String)

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift]"

        ' Loop through the parameters
        For Each aspParam In aspParams
            ' Ensure the parameter is starting with an @ symbol
            If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

            ' Add the parameter to the WHERE clause
            lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
        Next

        ' Add the WHERE clause to the SQL statement if there are parameters being used
        If lstrWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
        End If

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDsSalesShift()
                sdaAdapter.Fill(dt, "SalesShift")
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Uses exact-match filters and a checked sort clause, returned as a dataset.
''' </summary>
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSalesShift
    Try
        CheckOrderBy(strOrderBy)
        ' Declare local variables
        Dim strSQL As String
        Dim aspParam As SqlClient.SqlParameter
        Dim lstrWhere As New List(Of String)

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift]"

        ' Loop through the parameters
        For Each aspParam In aspParams
            ' Ensure the parameter is starting with an @ symbol
            If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

            ' Add the parameter to the WHERE clause
            lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
        Next

        ' Add the WHERE clause to the SQL statement if there are parameters being used
        If lstrWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
        End If

        strSQL &= " ORDER BY " & strOrderBy

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDsSalesShift()
                sdaAdapter.Fill(dt, "SalesShift")
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Uses string LIKE and other-type "=" filters as in GetDataTableLike, returned as a dataset.
''' </summary>
Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSalesShift
    Try
        ' Declare local variables
        Dim strSQL As String
        Dim aspParam As SqlClient.SqlParameter
        Dim lstrWhere As New List(Of String)

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift]"

        ' Loop through the parameters
        For Each aspParam In aspParams
            ' Ensure the parameter is starting with an @ symbol
            If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

            If TypeOf aspParam.Value Is String Then
                ' Add the parameter to the WHERE clause
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
            Else
                ' Add the parameter to the WHERE clause
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            End If
        Next

        ' Add the WHERE clause to the SQL statement if there are parameters being used
        If lstrWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
        End If

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDsSalesShift()
                sdaAdapter.Fill(dt, "SalesShift")
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Uses LIKE filters and a checked sort clause, returned as a dataset.
''' </summary>
Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSalesShift
    Try
        CheckOrderBy(strOrderBy)
        ' Declare local variables
        Dim strSQL As String
        Dim aspParam As SqlClient.SqlParameter
        Dim lstrWhere As New List(Of String)

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift]"

        ' Loop through the parameters
        For Each aspParam In aspParams
            ' Ensure the parameter is starting with an @ symbol
            If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

            If TypeOf aspParam.Value Is String Then
                ' Add the parameter to the WHERE clause
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
            Else
                ' Add the parameter to the WHERE clause
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            End If
        Next

        ' Add the WHERE clause to the SQL statement if there are parameters being used
        If lstrWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
        End If

        strSQL &= " ORDER BY " & strOrderBy

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDsSalesShift()
                sdaAdapter.Fill(dt, "SalesShift")
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Looks up by ID as a bigint parameter and returns a dataset whose SalesShift table is empty when
''' the ID is not found.
''' </summary>
Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSalesShiftID As Int64) As clsDsSalesShift
    Try
        ' Declare local variables
        Dim strSQL As String

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift] " & _
            "WHERE [fldSalesShiftID] = @fldSalesShiftID"
        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDsSalesShift()
                sdaAdapter.Fill(dt, "SalesShift")
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Looks up by ID and returns a dataset, with the sort clause checked before the query is built.
''' </summary>
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSalesShiftID As Int64) As clsDsSalesShift
    Try
        CheckOrderBy(strOrderBy)
        ' Declare local variables
        Dim strSQL As String

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift] " & _
            "WHERE [fldSalesShiftID] = @fldSalesShiftID " & _
            "ORDER BY " & strOrderBy

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDsSalesShift()
                sdaAdapter.Fill(dt, "SalesShift")
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Returns a whole dataset rather than a single row. The SalesShift table is empty when the ID is
''' not found.
''' </summary>
Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSalesShiftID As Int64) As clsDsSalesShift
    Try
        ' Declare local variables
        Dim strSQL As String

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift] " & _
            "WHERE [fldSalesShiftID] = @fldSalesShiftID"
        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDsSalesShift()
                sdaAdapter.Fill(dt, "SalesShift")
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        ' This message names GetRecord so failures here can be told apart from the GetDataSet
        ' overloads.
        Throw New System.ApplicationException("clsDbSalesShift.GetRecord: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function
''' <summary>
''' Runs the same query as GetDataSet with exact-match parameters. Despite the name, several rows
''' come back when the filters match several shifts, and every row comes back when no parameters are
''' passed.
''' </summary>
Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSalesShift
    Try
        ' Declare local variables
        Dim strSQL As String
        Dim aspParam As SqlClient.SqlParameter
        Dim lstrWhere As New List(Of String)

        ' Create the SQL statement
        strSQL = "SELECT [fldSalesShiftID], " & _
            "[fldSalesShiftOpenDate], " & _
            "[fldSalesShiftCloseDate], " & _
            "[fldSalesShiftClosed], " & _
            "[fldSalesShiftComputerName], " & _
            "[fldSalesShiftNote] " & _
            "FROM [SalesShift]"

        ' Loop through the parameters
        For Each aspParam In aspParams
            ' Ensure the parameter is starting with an @ symbol
            If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

            ' Add the parameter to the WHERE clause
            lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
        Next

        ' Add the WHERE clause to the SQL statement if there are parameters being used
        If lstrWhere.Count > 0 Then
            ' All conditions must match, because they are joined with AND.
            strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
        End If

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                Dim dt As New clsDsSalesShift()
                sdaAdapter.Fill(dt, "SalesShift")
                Return dt
            End Using
        End Using
    Catch ex As Threading.ThreadAbortException
        ' Do nothing because this is called when the thread closes due to navigating to a new page
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsDbSalesShift.GetRecord: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
    End Try
End Function

''' <summary>
''' These are the only names CheckOrderBy accepts. A column added to the SELECT lists has to be
''' added here too before callers can sort by it.
''' </summary>
Private Shared ReadOnly astrSalesShiftSortColumns() As String = {"fldSalesShiftID", "fldSalesShiftOpenDate", "fldSalesShiftCloseDate", "fldSalesShiftClosed", "fldSalesShiftComputerName", "fldSalesShiftNote"}

''' <summary>
''' Checks a caller-supplied sort clause before it is pasted into SQL text, because ORDER BY cannot
''' be passed as a parameter. Each comma-separated item must be one listed column, optionally in one
''' pair of square brackets, then optionally ASC or DESC in any case. For example
''' "[fldSalesShiftOpenDate] desc, fldSalesShiftID" passes, while "fldSalesShiftNote COLLATE x"
''' fails because it has three words.
''' </summary>
Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
    ' Nothing, empty or whitespace-only input is rejected here rather than producing a bare "ORDER
    ' BY".
    If strOrderBy Is Nothing OrElse strOrderBy.Trim().Length = 0 Then Throw New System.ApplicationException("Invalid ORDER BY clause.")

    ' A doubled or trailing comma, as in "fldSalesShiftID,", gives an empty item that splits into
    ' no words and fails the length check below.
    For Each strItem As String In strOrderBy.Split(","c)
        Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
        If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

        Dim strColumn As String = astrParts(0)
        ' The length test keeps "[]" from becoming an empty name. Only one bracket pair is
        ' removed, so "[[fldSalesShiftID]]" stays bracketed and fails the lookup.
        If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)

        Dim strName As String = strColumn
        ' Names are compared ignoring case, so "FLDSALESSHIFTID" is accepted and sent to the
        ' server as written.
        If Not Array.Exists(astrSalesShiftSortColumns, Function(s As String) String.Equals(s, strName, StringComparison.OrdinalIgnoreCase)) Then Throw New System.ApplicationException("Invalid ORDER BY column: " & astrParts(0))

        If astrParts.Length = 2 AndAlso Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then Throw New System.ApplicationException("Invalid ORDER BY direction: " & astrParts(1))
    Next
End Sub

#End Region


End Class
