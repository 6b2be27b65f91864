Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosOnSpecial

#Region "Public Methods"

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intID As Integer) As clsDtPosOnSpecial

        Try
            'Build SQL String
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial] " & _
                                   "WHERE [ID] = @ID"

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    ' Timeout is in seconds. A query that runs longer raises a SqlException, which
                    ' is wrapped below like any other failure.
                    .CommandTimeout = 30

                    ' AddWithValue sends the value as an int. An ID with no record gives an empty
                    ' table, not an error.
                    .Parameters.AddWithValue("@ID", intID)

                End With

                ' Fill opens the connection if it is closed and closes it again afterwards. An
                ' already open connection is left open, and the caller still owns it.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataTable
                    GetDataTable = New clsDtPosOnSpecial

                    'Fill the DataTable with the records from the database
                    daAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            ' Any other failure is rethrown as ApplicationException with the original kept as
            ' InnerException, so callers only need to catch one type.
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' CheckOrderBy runs inside the Try while the SQL is built, so an invalid sort string reaches
    ''' the caller as an ApplicationException wrapping the ArgumentException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intID As Integer) As clsDtPosOnSpecial

        Try
            'Build SQL String
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial] " & _
                                   "WHERE [ID] = @ID ORDER BY " & CheckOrderBy(strOrderBy)

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    .Parameters.AddWithValue("@ID", intID)

                End With

                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataTable
                    GetDataTableSort = New clsDtPosOnSpecial

                    'Fill the DataTable with the records from the database
                    daAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' No filter: every row of PosOnSpecial is loaded, deleted and disabled ones included.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                End With
                ' Filling by the name "PosOnSpecial" puts the rows into the typed data set's table
                ' of that name. Any other name would add a separate, untyped table.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetDataSet = New clsDsPosOnSpecial

                    'Fill the DataSet with the records from the database
                    daAdapter.Fill(GetDataSet, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads every row, sorted by the checked ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial] ORDER BY " & CheckOrderBy(strOrderBy)

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                End With

                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetDataSetSort = New clsDsPosOnSpecial

                    'Fill the DataSet with the records from the database
                    daAdapter.Fill(GetDataSetSort, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter on any mix of columns, built from the parameter names as shown in the
    ''' loop.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam As SqlParameter In aspParams
                ' One badly named parameter aborts the whole call before any SQL is sent, and the
                ' caller sees it wrapped in the ApplicationException below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name comes from the parameter name, so "@ProductCode" becomes
                ' "[ProductCode] = @ProductCode". Trim also strips any trailing '@'. The name must
                ' be a real column of PosOnSpecial or the server rejects the query.
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter. An empty
                ' parameter array adds no WHERE clause and returns every row.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    'Add the Parameters
                    .Parameters.AddRange(aspParams)

                End With

                ' The caller's SqlParameter objects now sit in this command's collection. ADO.NET
                ' refuses to add a parameter that another collection still holds, so pass new
                ' parameter objects to each call instead of reusing them.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetDataSet = New clsDsPosOnSpecial

                    'Fill the DataSet with the records from the database
                    daAdapter.Fill(GetDataSet, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same filter as the parameter overload of GetDataSet, followed by the checked sort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' ORDER BY must follow the finished WHERE clause, so it is appended only after the
            ' filter loop.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    'Add the Parameters
                    .Parameters.AddRange(aspParams)

                End With

                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetDataSetSort = New clsDsPosOnSpecial

                    'Fill the DataSet with the records from the database
                    daAdapter.Fill(GetDataSetSort, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same as the parameter overload of GetDataSet, except that String values are compared with
    ''' LIKE.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only String values are compared with LIKE, so the caller supplies any wildcards.
                ' For example, "AB%" matches codes that start with AB, and a literal % or _ in the
                ' value also acts as a wildcard. Dates, numbers, booleans and Nothing values are
                ' compared with =.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    'Add the Parameters
                    .Parameters.AddRange(aspParams)

                End With

                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetDataSetLike = New clsDsPosOnSpecial

                    'Fill the DataSet with the records from the database
                    daAdapter.Fill(GetDataSetLike, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' LIKE filter as in GetDataSetLike, then the checked sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    'Add the Parameters
                    .Parameters.AddRange(aspParams)

                End With

                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetDataSetLikeSort = New clsDsPosOnSpecial

                    'Fill the DataSet with the records from the database
                    daAdapter.Fill(GetDataSetLikeSort, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same query as GetDataTable, but the result comes back inside the typed data set rather than
    ''' as a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intID As Integer) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial] " & _
                                   "WHERE [ID] = @ID"

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    .Parameters.AddWithValue("@ID", intID)

                End With

                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetDataSet = New clsDsPosOnSpecial

                    'Fill the DataSet row with the records from the database
                    daAdapter.Fill(GetDataSet, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intID As Integer) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial] " & _
                                   "WHERE [ID] = @ID ORDER BY " & CheckOrderBy(strOrderBy)

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    .Parameters.AddWithValue("@ID", intID)

                End With

                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetDataSetSort = New clsDsPosOnSpecial

                    'Fill the DataSet row with the records from the database
                    daAdapter.Fill(GetDataSetSort, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same query as GetDataSet by ID. The data set's table is empty when no record has that ID.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intID As Integer) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial] " & _
                                   "WHERE [ID] = @ID"

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    .Parameters.AddWithValue("@ID", intID)

                End With

                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetRecord = New clsDsPosOnSpecial

                    'Fill the DataSet row with the records from the database
                    daAdapter.Fill(GetRecord, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetRecord: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter that returns the full data set, so it can hold several rows if several
    ''' records match.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    'Add the Parameters
                    .Parameters.AddRange(aspParams)

                End With

                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetRecord = New clsDsPosOnSpecial

                    'Fill the DataSet row with the records from the database
                    daAdapter.Fill(GetRecord, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetRecord: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' LIKE filter as in GetDataSetLike. A pattern can match many records, and all of them are
    ''' returned.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial

        Try
            'Build SQL String
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            'Create a new Command with the Connection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    'Add the Parameters
                    .Parameters.AddRange(aspParams)

                End With

                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataSet
                    GetRecordLike = New clsDsPosOnSpecial

                    'Fill the DataSet row with the records from the database
                    daAdapter.Fill(GetRecordLike, "PosOnSpecial")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            'Don't report exception if cause by Response.End
            Throw
            ' Report error
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetRecord: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Row Methods"

    'Returns the first row of the PosOnSpecial table, unfiltered; the overload taking intID reads one record by its key
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrPosOnSpecial

        ' Stays Nothing when no row is found, and that is what the caller receives.
        Dim drPosOnSpecial As clsDrPosOnSpecial = Nothing

        Try
            'Build SQL String (always return all columns)
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"


            'Create a new Command with the Connection and Transaction
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set Command Parameters
                With scCommand
                    ' The command runs inside stTransaction, which may be Nothing when no
                    ' transaction is open. While the connection has a pending local transaction,
                    ' SqlClient only runs commands that carry that transaction.
                    .CommandTimeout = 30

                End With

                'Create a new SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataTable
                    Using dtPosOnSpecial As New clsDtPosOnSpecial

                        'Fill the DataTable with the records from the database
                        daAdapter.Fill(dtPosOnSpecial)

                        'Get storngly typed DataRow
                        If dtPosOnSpecial.Rows.Count > 0 Then
                            ' With no WHERE or ORDER BY, the whole table is read and only the
                            ' first row the server returns is kept.
                            drPosOnSpecial = CType(dtPosOnSpecial.Rows(0), clsDrPosOnSpecial)
                        End If

                    End Using
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            'Don't report exception if cause by Response.End
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataRow: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

        ' Nothing here means nothing matched. Failures never return Nothing; they throw instead.
        Return drPosOnSpecial

    End Function

    'Returns a single row from the PosOnSpecial table based on the provided parameters
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosOnSpecial

        Dim drPosOnSpecial As clsDrPosOnSpecial = Nothing

        Try
            'Build SQL String
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            'Create a new Command with the Connection and Transaction
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    'Add the Parameters
                    .Parameters.AddRange(aspParams)

                End With

                'Create a new SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataTable
                    Using dtPosOnSpecial As New clsDtPosOnSpecial

                        'Fill the DataTable with the records from the database
                        daAdapter.Fill(dtPosOnSpecial)

                        'Get storngly typed DataRow
                        If dtPosOnSpecial.Rows.Count > 0 Then
                            ' When several rows match, only the first is returned. Without ORDER
                            ' BY, which row comes first is up to the server.
                            drPosOnSpecial = CType(dtPosOnSpecial.Rows(0), clsDrPosOnSpecial)
                        End If

                    End Using
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            'Don't report exception if cause by Response.End
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataRow: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

        Return drPosOnSpecial

    End Function

    ''' <summary>
    ''' LIKE filter as in GetDataSetLike, but only one row comes back even when the pattern matches
    ''' many records.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosOnSpecial

        Dim drPosOnSpecial As clsDrPosOnSpecial = Nothing

        Try
            'Build SQL String
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            'Create a new Command with the Connection and Transaction
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set Command Parameters
                With scCommand
                    .CommandTimeout = 30

                    'Add the Parameters
                    .Parameters.AddRange(aspParams)

                End With

                'Create a new SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    'Create a new Typed DataTable
                    Using dtPosOnSpecial As New clsDtPosOnSpecial

                        'Fill the DataTable with the records from the database
                        daAdapter.Fill(dtPosOnSpecial)

                        'Get storngly typed DataRow
                        If dtPosOnSpecial.Rows.Count > 0 Then
                            ' The row is taken from the table filled above; rows beyond the first
                            ' are dropped.
                            drPosOnSpecial = CType(dtPosOnSpecial.Rows(0), clsDrPosOnSpecial)
                        End If

                    End Using
                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            'Don't report exception if cause by Response.End
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataRow: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

        Return drPosOnSpecial

    End Function

#End Region

End Class
