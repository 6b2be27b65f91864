Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPalletStockDetails

#Region "public GetDataSet methods for PalletStockDetails table"

    ''' <summary>
    ''' Creates and Fills a clsDsPalletStockDetails DataSet object with arbitrary data, sorting order, and filter criteria
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDsPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStockDetails

        ' The filter columns come from the parameter names and the sort comes from strOrderBy.
        ' Filters are applied first and the sort afterwards.
        Try
            Dim strCommand As String
            Dim asCriteria As New System.Collections.Generic.List(Of String)

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' This code requires that all filter parameters start with '@',
                ' however, the parameter names may not match the column names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw sits inside the Try, so callers never see it bare. The general
                    ' catch wraps it, and the message reads "clsDbPalletStockDetails.GetDataSet:
                    ' Error retrieving data from table "PalletStockDetails": Parameter name
                    ' missing leading '@'. Parameter: fldTransactionID".
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " + _
                        spParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends. For
                ' example, "@fldTransactionID" yields "[fldTransactionID] LIKE @fldTransactionID"
                ' for a string value. A parameter that is not named after a column of this table
                ' makes the server reject the statement.
                If TypeOf spParam.Value Is String Then
                    ' String values are compared with LIKE, so any % or _ inside the value acts as
                    ' a wildcard rather than a literal character.
                    asCriteria.Add(String.Concat( _
                        "[", spParam.ParameterName.Trim("@"c), _
                        "] LIKE ", spParam.ParameterName))
                Else
                    ' Every non-string value takes this branch, DBNull.Value included. Under the
                    ' default ANSI_NULLS setting a comparison with NULL is never true, so a DBNull
                    ' filter matches no rows.
                    asCriteria.Add(String.Concat( _
                        "[", spParam.ParameterName.Trim("@"c), _
                        "] = ", spParam.ParameterName))
                End If
            Next
            ' With no parameters the WHERE clause is left out and every row of the table is
            ' returned, still sorted by strOrderBy.
            If asCriteria.Count > 0 Then
                ' All filters must hold. Two parameters give, for example, " WHERE
                ' [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] =
                ' @fldTransactionID".
                strCommand &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If
            ' strOrderBy is appended exactly as given, so it must be a valid ORDER BY list such as
            ' "[fldPalletStockDateTime] DESC".
            strCommand &= " ORDER BY " + OrderByTerm(strOrderBy)

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection)
                ' The timeout is in seconds. A query running longer fails and reaches the caller
                ' as an ApplicationException.
                scCommand.CommandTimeout = 30
                ' The same parameter objects supply the column names built above and the values
                ' sent here. A SqlParameter can belong to only one parameter collection, so each
                ' call needs freshly created parameter objects.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsPalletStockDetails
                    ' Fill opens the connection when it is closed and closes it again afterwards;
                    ' a connection that is already open is left open. The rows land in the dataset
                    ' table named "PalletStockDetails".
                    daAdapter.Fill(GetDataSetLikeSort, "PalletStockDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This clause stands ahead of the general catch, and catch clauses are tested in
            ' order. A thread abort therefore propagates unwrapped instead of becoming an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, SQL errors included, surfaces as an ApplicationException with
            ' the original exception kept as InnerException.
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataSet: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Creates and Fills a clsDsPalletStockDetails DataSet object with arbitrary data and filter criteria
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="lngfldPalletStockID"></param>
    ''' <param name="lngfldTransactionID"></param>
    ''' <param name="dtfldPalletStockDateTime"></param>
    ''' <returns>clsDsPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date) _
            As clsDsPalletStockDetails

        ' All three key fields must match exactly. When nothing matches, the dataset still comes
        ' back holding an empty "PalletStockDetails" table.
        Try
            Dim strCommand As String

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers bigint from a Long.
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                ' AddWithValue infers SqlDbType.DateTime from a Date. That type stores time in
                ' steps of about 3 ms, so the value is rounded before the exact comparison.
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPalletStockDetails
                    daAdapter.Fill(GetDataSet, "PalletStockDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataSet: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Creates and Fills a clsDsPalletStockDetails DataSet object with arbitrary sorting order and filter criteria
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="lngfldPalletStockID"></param>
    ''' <param name="lngfldTransactionID"></param>
    ''' <param name="dtfldPalletStockDateTime"></param>
    ''' <returns>clsDsPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date) _
            As clsDsPalletStockDetails

        ' This is the same exact three-field match as GetDataSet, followed by strOrderBy appended
        ' verbatim.
        Try
            Dim strCommand As String

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime ORDER BY " + OrderByTerm(strOrderBy)

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection)
                ' Parameters are added by name and must match the @ names in the command text
                ' exactly.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                ' The adapter does not close a connection the caller had already opened.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPalletStockDetails
                    daAdapter.Fill(GetDataSetSort, "PalletStockDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataSet: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

    End Function

#End Region

#Region "public GetRecord methods for PalletStockDetails table"

    ''' <summary>
    ''' Creates and Fills a clsDsPalletStockDetails DataSet object for a single record
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="lngfldPalletStockID"></param>
    ''' <param name="lngfldTransactionID"></param>
    ''' <param name="dtfldPalletStockDateTime"></param>
    ''' <returns>clsDsPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date) _
            As clsDsPalletStockDetails

        ' This runs the same query as GetDataSet. The result holds as many rows as match all three
        ' fields, and an empty table when none does.
        Try
            Dim strCommand As String

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The dataset is created just before Fill. If Fill throws, the function leaves
                    ' through the catch and returns nothing.
                    GetRecord = New clsDsPalletStockDetails
                    daAdapter.Fill(GetRecord, "PalletStockDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetRecord: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Creates and Fills a clsDsPalletStockDetails DataSet object for a single record
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDsPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStockDetails

        ' This is the equality-only variant: string values are compared with = here, never with
        ' LIKE.
        Try
            Dim strCommand As String
            Dim asCriteria As New System.Collections.Generic.List(Of String)

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' This code requires that all filter parameters start with '@',
                ' however, the parameter names may not match the column names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " + _
                        spParam.ParameterName)
                End If
                asCriteria.Add(String.Concat( _
                    "[", spParam.ParameterName.Trim("@"c), _
                    "] = ", spParam.ParameterName))
            Next
            ' With no parameters there is no WHERE clause, so the dataset holds the whole table
            ' rather than one record.
            If asCriteria.Count > 0 Then
                strCommand &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameters are sent as given, and their names also chose the filter
                ' columns above.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsPalletStockDetails
                    daAdapter.Fill(GetRecord, "PalletStockDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetRecord: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Creates and Fills a clsDsPalletStockDetails DataSet object for a single record
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDsPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStockDetails

        ' This is the same as GetDataSetLikeSort without the ORDER BY. String values use LIKE and
        ' every other value uses =.
        Try
            Dim strCommand As String
            Dim asCriteria As New System.Collections.Generic.List(Of String)

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' This code requires that all filter parameters start with '@',
                ' however, the parameter names may not match the column names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " + _
                        spParam.ParameterName)
                End If
                ' As in GetDataSetLikeSort, string values use LIKE with wildcards active, and all
                ' other values use =.
                If TypeOf spParam.Value Is String Then
                    asCriteria.Add(String.Concat( _
                        "[", spParam.ParameterName.Trim("@"c), _
                        "] LIKE ", spParam.ParameterName))
                Else
                    asCriteria.Add(String.Concat( _
                        "[", spParam.ParameterName.Trim("@"c), _
                        "] = ", spParam.ParameterName))
                End If
            Next
            If asCriteria.Count > 0 Then
                strCommand &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameters are sent as given, and their names also chose the filter
                ' columns above.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsPalletStockDetails
                    daAdapter.Fill(GetRecordLike, "PalletStockDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetRecord: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

    End Function

#End Region

#Region "public GetDataRow methods for PalletStockDetails table"

    ''' <summary>
    ''' Creates and Fills a clsDrPalletStockDetails DataRow object from the first row returned by the given transaction
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <returns>clsDbPalletStockDetails.clsDrPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbPalletStockDetails.clsDrPalletStockDetails

        ' The variable stays Nothing when the query yields no rows, and that is what callers
        ' receive then.
        Dim drPalletStockDetails As clsDbPalletStockDetails.clsDrPalletStockDetails = Nothing

        ' The command carries stTransaction because SqlClient refuses to run a command on a
        ' connection with a pending local transaction unless the command is enlisted in it. Pass
        ' Nothing when no transaction is open.
        Try
            Dim strCommand As String

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtPalletStockDetails As New clsDbPalletStockDetails.clsDtPalletStockDetails
                        daAdapter.Fill(dtPalletStockDetails)
                        ' This query has neither WHERE nor ORDER BY, and SQL does not define which
                        ' row comes first. The row returned can be any row of the table.
                        If dtPalletStockDetails.Rows.Count > 0 Then
                            ' Option Strict Off lets the untyped DataRow from Rows(0) be assigned
                            ' to the typed row variable. The cast is checked only at run time.
                            drPalletStockDetails = dtPalletStockDetails.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataRow: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

        Return drPalletStockDetails

    End Function

    ''' <summary>
    ''' Creates and Fills a clsDrPalletStockDetails DataRow object from the first row returned by the given transaction
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDbPalletStockDetails.clsDrPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbPalletStockDetails.clsDrPalletStockDetails

        ' The result is Nothing when no row matches the filters. All filters use =, whatever the
        ' value type.
        Dim drPalletStockDetails As clsDbPalletStockDetails.clsDrPalletStockDetails = Nothing

        Try
            Dim strCommand As String
            Dim asCriteria As New System.Collections.Generic.List(Of String)

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' This code requires that all filter parameters start with '@',
                ' however, the parameter names may not match the column names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " + _
                        spParam.ParameterName)
                End If
                asCriteria.Add(String.Concat( _
                    "[", spParam.ParameterName.Trim("@"c), _
                    "] = ", spParam.ParameterName))
            Next
            ' With no parameters this returns the first row of the unfiltered table, in no defined
            ' order.
            If asCriteria.Count > 0 Then
                strCommand &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' The timeout is in seconds. Exceeding it raises an error that the general catch
                ' wraps.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtPalletStockDetails As New clsDbPalletStockDetails.clsDtPalletStockDetails
                        daAdapter.Fill(dtPalletStockDetails)
                        ' Only the first matching row is kept. Any further matches are read into
                        ' the table and then discarded.
                        If dtPalletStockDetails.Rows.Count > 0 Then
                            drPalletStockDetails = dtPalletStockDetails.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataRow: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

        Return drPalletStockDetails

    End Function

    ''' <summary>
    ''' Creates and Fills a clsDrPalletStockDetails DataRow object from the first row returned by the given transaction
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDbPalletStockDetails.clsDrPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbPalletStockDetails.clsDrPalletStockDetails

        ' The result is Nothing when no row matches. String filter values use LIKE and all other
        ' values use =.
        Dim drPalletStockDetails As clsDbPalletStockDetails.clsDrPalletStockDetails = Nothing

        Try
            Dim strCommand As String
            Dim asCriteria As New System.Collections.Generic.List(Of String)

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' This code requires that all filter parameters start with '@',
                ' however, the parameter names may not match the column names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " + _
                        spParam.ParameterName)
                End If
                ' String values go through LIKE, so % and _ act as wildcards and several rows may
                ' match. Only the first one is returned below.
                If TypeOf spParam.Value Is String Then
                    asCriteria.Add(String.Concat( _
                        "[", spParam.ParameterName.Trim("@"c), _
                        "] LIKE ", spParam.ParameterName))
                Else
                    asCriteria.Add(String.Concat( _
                        "[", spParam.ParameterName.Trim("@"c), _
                        "] = ", spParam.ParameterName))
                End If
            Next
            If asCriteria.Count > 0 Then
                strCommand &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' Enlisting the command in stTransaction lets this read see rows that the same
                ' transaction has written but not yet committed.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtPalletStockDetails As New clsDbPalletStockDetails.clsDtPalletStockDetails
                        daAdapter.Fill(dtPalletStockDetails)
                        ' Without an ORDER BY, the row chosen among several matches is not
                        ' defined.
                        If dtPalletStockDetails.Rows.Count > 0 Then
                            drPalletStockDetails = dtPalletStockDetails.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataRow: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

        Return drPalletStockDetails

    End Function

    ''' <summary>
    ''' Creates and Fills a clsDrPalletStockDetails DataRow object for a single record within a transaction
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldPalletStockID"></param>
    ''' <param name="lngfldTransactionID"></param>
    ''' <param name="dtfldPalletStockDateTime"></param>
    ''' <returns>clsDbPalletStockDetails.clsDrPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date) _
            As clsDbPalletStockDetails.clsDrPalletStockDetails

        ' All three key fields must match exactly, and the command runs inside stTransaction. The
        ' result is Nothing when no row matches.
        Dim drPalletStockDetails As clsDbPalletStockDetails.clsDrPalletStockDetails = Nothing

        Try
            Dim strCommand As String

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtPalletStockDetails As New clsDbPalletStockDetails.clsDtPalletStockDetails
                        daAdapter.Fill(dtPalletStockDetails)
                        ' Only the first row is taken if more than one row matches.
                        If dtPalletStockDetails.Rows.Count > 0 Then
                            drPalletStockDetails = dtPalletStockDetails.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataRow: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

        Return drPalletStockDetails

    End Function

#End Region

#Region "public GetDataTable methods for PalletStockDetails table"

    ''' <summary>
    ''' Creates and Fills a clsDtPalletStockDetails DataTable object with all of the data for a given table
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <returns>clsDbPalletStockDetails.clsDtPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
            As clsDbPalletStockDetails.clsDtPalletStockDetails

        ' This reads the whole table into a single typed DataTable. It returns an empty table,
        ' never Nothing, when the table has no rows.
        Try
            Dim strCommand As String

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The table is created just before Fill. A failing Fill leaves through the
                    ' catch, so no partial table is returned.
                    GetDataTable = New clsDbPalletStockDetails.clsDtPalletStockDetails
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Creates and Fills a clsDtPalletStockDetails DataTable object with all of the data for a given table
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <returns>clsDbPalletStockDetails.clsDtPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
            As clsDbPalletStockDetails.clsDtPalletStockDetails

        ' The whole table is read, sorted by strOrderBy appended verbatim, which must be a valid
        ' ORDER BY list.
        Try
            Dim strCommand As String

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] ORDER BY " + OrderByTerm(strOrderBy)

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' The command runs under stTransaction when one is given. A pending transaction on
                ' the connection that is not passed here makes execution fail.
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The typed table is created before Fill, and Fill adds the rows to it in
                    ' place.
                    GetDataTableSort = New clsDbPalletStockDetails.clsDtPalletStockDetails
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Creates and Fills a clsDtPalletStockDetails DataTable object with arbitrary data and filter criteria
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDbPalletStockDetails.clsDtPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbPalletStockDetails.clsDtPalletStockDetails

        ' Filters use = for every value type. The result is an empty table when nothing matches.
        Try
            Dim strCommand As String
            Dim asCriteria As New System.Collections.Generic.List(Of String)

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' This code requires that all filter parameters start with '@',
                ' however, the parameter names may not match the column names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " + _
                        spParam.ParameterName)
                End If
                asCriteria.Add(String.Concat( _
                    "[", spParam.ParameterName.Trim("@"c), _
                    "] = ", spParam.ParameterName))
            Next
            ' With no parameters the WHERE clause is omitted and the whole table is returned.
            If asCriteria.Count > 0 Then
                strCommand &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Parameters are attached after the command text is final. The objects stay
                ' attached to this command's collection, so do not reuse them in another call.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDbPalletStockDetails.clsDtPalletStockDetails
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Creates and Fills a clsDtPalletStockDetails DataTable object with arbitrary data and filter criteria
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDbPalletStockDetails.clsDtPalletStockDetails</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbPalletStockDetails.clsDtPalletStockDetails

        ' Filters use = for every value type, then strOrderBy is appended.
        Try
            Dim strCommand As String
            Dim asCriteria As New System.Collections.Generic.List(Of String)

            ' Build the SQL command string and add filter parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' This code requires that all filter parameters start with '@',
                ' however, the parameter names may not match the column names.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " + _
                        spParam.ParameterName)
                End If
                asCriteria.Add(String.Concat( _
                    "[", spParam.ParameterName.Trim("@"c), _
                    "] = ", spParam.ParameterName))
            Next
            If asCriteria.Count > 0 Then
                strCommand &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause in SQL, so it is appended only after the
            ' filters.
            strCommand &= " ORDER BY " + OrderByTerm(strOrderBy)

            ' Open SqlCommand and SqlDataAdapter to fill the DataSet
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDbPalletStockDetails.clsDtPalletStockDetails
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletStockDetails.GetDataTable: " & _
                    "Error retrieving data from table ""PalletStockDetails"": " & _
                    ex.Message, ex)
        End Try

    End Function

#End Region

End Class
