' Reads rows of the Payments table, always the same four columns, into a typed table
' (clsDtPayments), a typed dataset (clsDsPayments) or a single typed row (clsDrPayments). The
' methods differ by result shape, by filter and by whether an ORDER BY term from OrderByTerm is
' appended. Filters are none, one fldPaymentID value, or a list of SqlParameter objects whose
' names become column names. Every method except GetDataRow opens and disposes its own connection
' from Connection.PcsConnectionString, so no state is shared between calls. Failures other than
' ThreadAbortException come back wrapped in an ApplicationException that names the table and keeps
' the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPayments

#Region "Custom Methods"
#Region "   Table Scope"
#Region "       Select List"

    ''' <summary>
    ''' Builds a WHERE clause from the parameters: string values are matched with LIKE, other values
    ''' with '=', and the conditions are joined with AND. It returns a clsDtPayments holding the
    ''' matching rows, or the whole table when no parameters are passed.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtPayments
        Dim dtPayments As clsDtPayments

        Try
            ' Collects one condition text per parameter, in the order the parameters were passed.
            Dim aspParamList As New List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam As SqlParameter In aspParams
                ' The name is used twice: once as the placeholder and once, with '@' trimmed, as
                ' the bracketed column name. A name such as "fldPaymentID" throws here, inside the
                ' Try and before any connection opens. The generic Catch below then wraps it a
                ' second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: "@fldPaymentDescription" with value "Card%" gives
                ' "[fldPaymentDescription] LIKE @fldPaymentDescription". The caller puts any
                ' wildcards into the value itself. A value of Nothing or DBNull.Value is not a
                ' String, so it takes the '=' branch.
                If TypeOf spParam.Value Is String Then
                    aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Example: "@fldPaymentActive" with value True gives "[fldPaymentActive] =
                    ' @fldPaymentActive". Trim("@"c) strips '@' from both ends of the name, not
                    ' only the leading one.
                    aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With two parameters the text ends in "WHERE [a] LIKE @a AND [b] = @b". With an empty
            ' ParamArray the WHERE is skipped and every row is read.
            If aspParamList.Count > 0 Then strSQL &= " WHERE " & Join(aspParamList.ToArray, " AND ")

            ' The connection lives only for this call and is disposed at End Using, even when Fill
            ' throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Gives each query 30 seconds. A timeout surfaces as a SqlException, which the
                    ' Catch below wraps.
                    scCommand.CommandTimeout = 30
                    ' The same objects that produced the clause are attached here, so every
                    ' placeholder in the text has a parameter of exactly that name for SqlClient
                    ' to bind.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dtPayments = New clsDtPayments
                        ' A query that matches nothing still yields an empty clsDtPayments, not
                        ' Nothing.
                        daDataAdapter.Fill(dtPayments)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is never turned into an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Validation, connection and SQL errors all end up here. The message gets the table
            ' name and the inner message, and the original exception is kept as InnerException.
            Throw New ApplicationException("clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        ' Reached only after Fill completed, because every failure path rethrows, so dtPayments is
        ' always assigned by this point.
        Return dtPayments
    End Function

    ''' <summary>
    ''' Same filtering as GetDataTableLike, with the rows sorted by the term OrderByTerm returns for
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPayments
        Dim dtPayments As clsDtPayments

        Try
            Dim aspParamList As New List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE text is added before the ORDER BY text because T-SQL requires that order.
            ' An empty ParamArray leaves only the ORDER BY.
            If aspParamList.Count > 0 Then strSQL &= " WHERE " & Join(aspParamList.ToArray, " AND ")
            ' strOrderBy is appended to the SQL text as is, not as a parameter.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dtPayments = New clsDtPayments
                        daDataAdapter.Fill(dtPayments)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dtPayments
    End Function

    ''' <summary>
    ''' Returns the rows whose fldPaymentID equals the given id. The SQL text is fixed, with one
    ''' placeholder, so no parameter-name checks are needed.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal lngfldPaymentID As Long) As clsDtPayments
        Dim dtPayments As clsDtPayments

        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The Long value makes AddWithValue infer SqlDbType.BigInt. The id travels as
                    ' a parameter value and is never spliced into the SQL text.
                    scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dtPayments = New clsDtPayments
                        daDataAdapter.Fill(dtPayments)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dtPayments
    End Function

    ''' <summary>
    ''' Like GetDataTable(Long), but the ORDER BY term follows the fixed WHERE clause in the text.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldPaymentID As Long) As clsDtPayments
        Dim dtPayments As clsDtPayments

        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dtPayments = New clsDtPayments
                        daDataAdapter.Fill(dtPayments)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dtPayments
    End Function
#End Region
#End Region
#Region "   Dataset Scope"
#Region "       Select List"

    ''' <summary>
    ''' Loads every row of Payments, unfiltered and unsorted, into a new clsDsPayments.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet() As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        ' Naming the source table "Payments" sends the rows to the dataset table
                        ' of that name. If the dataset has no such table, Fill creates one.
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function

    ''' <summary>
    ''' Loads every row of Payments into a clsDsPayments, sorted by the OrderByTerm result for
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function

    ''' <summary>
    ''' Unlike the Like overloads, every parameter here is compared with '=', strings included. A
    ''' value of "Card%" therefore matches only the literal text "Card%" and does not act as a
    ''' pattern.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim aspParamList As New List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: "@fldPaymentID" with value 7 gives "[fldPaymentID] = @fldPaymentID".
                aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the whole table is read into the dataset.
            If aspParamList.Count > 0 Then strSQL &= " WHERE " & Join(aspParamList.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function

    ''' <summary>
    ''' Exact-match filtering, as in GetDataSet with parameters, followed by an ORDER BY term built
    ''' from strOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim aspParamList As New List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aspParamList.Count > 0 Then strSQL &= " WHERE " & Join(aspParamList.ToArray, " AND ")
            ' Appended after any WHERE text, so a call with no parameters still sorts the whole
            ' table.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function

    ''' <summary>
    ''' Builds the same LIKE-for-strings, '='-for-others clause as GetDataTableLike, but fills the
    ''' dataset's Payments table instead of a standalone table.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim aspParamList As New List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a value whose runtime type is String selects LIKE. A numeric or Boolean
                ' value, or Nothing, falls through to '='.
                If TypeOf spParam.Value Is String Then
                    aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aspParamList.Count > 0 Then strSQL &= " WHERE " & Join(aspParamList.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function

    ''' <summary>
    ''' Pattern filtering as in GetDataSetLike, with the result sorted by the OrderByTerm result for
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim aspParamList As New List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aspParamList.Count > 0 Then strSQL &= " WHERE " & Join(aspParamList.ToArray, " AND ")
            ' Comes after the WHERE text, which is already complete at this point.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function

    ''' <summary>
    ''' Dataset form of GetDataTable(Long). An id with no row gives an empty Payments table, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal lngfldPaymentID As Long) As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function

    ''' <summary>
    ''' Takes strOrderBy first and the id second. A call that passes SqlParameter arguments after
    ''' the string resolves to the ParamArray overload instead.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldPaymentID As Long) As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function
#End Region
#Region "       Record Select"

    ''' <summary>
    ''' Issues the same query and returns the same shape as GetDataSet(Long). Only the prefix of the
    ''' error message differs.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal lngfldPaymentID As Long) As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetRecord: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function

    ''' <summary>
    ''' Exact-match filtering, identical to GetDataSet with parameters, including returning the
    ''' whole table when no parameters are given.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim aspParamList As New List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each condition uses '=', whatever the parameter's value type.
                aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aspParamList.Count > 0 Then strSQL &= " WHERE " & Join(aspParamList.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetRecord: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function

    ''' <summary>
    ''' Pattern filtering, identical to GetDataSetLike, under the GetRecord error prefix.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments
        Dim dsPayments As clsDsPayments

        Try
            Dim aspParamList As New List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values become LIKE conditions, so the result can hold many rows, not only
                ' one record.
                If TypeOf spParam.Value Is String Then
                    aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aspParamList.Count > 0 Then strSQL &= " WHERE " & Join(aspParamList.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        dsPayments = New clsDsPayments
                        daDataAdapter.Fill(dsPayments, "Payments")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.GetRecord: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return dsPayments
    End Function
#End Region
#End Region
#Region "   DataRow Scope"
#Region "       Record Select"

    ''' <summary>
    ''' Runs the unfiltered query on a connection supplied by the caller and returns the first row
    ''' as a clsDrPayments, or Nothing when the table is empty. The connection is neither created
    ''' nor disposed here, so the caller keeps ownership of it.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPayments
        Dim DrPayments As clsDrPayments = Nothing

        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

            ' The connection is not opened here. Fill opens a closed connection and closes it
            ' again afterwards, and leaves an already open connection open.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    Using dtPayments As New clsDbPayments.clsDtPayments()
                        daDataAdapter.Fill(dtPayments)
                        ' The query has no ORDER BY, so which row comes first is whatever order
                        ' the server returns. When there are no rows, DrPayments keeps its initial
                        ' Nothing.
                        If dtPayments.Rows.Count > 0 Then DrPayments = CType(dtPayments.Rows(0), clsDrPayments)
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are wrapped the same way as in the other methods, and the caller's
            ' connection is left as Fill left it.
            Throw New ApplicationException("clsDbPayments.GetDataRow: Error retrieving data from table ""Payments"": " & ex.Message, ex)
        End Try

        Return DrPayments
    End Function
#End Region
#End Region
#End Region
End Class
