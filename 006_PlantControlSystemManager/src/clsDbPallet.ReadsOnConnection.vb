Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbPallet

#Region " Methods "


    '    *************************************************************************************
	'    Procedure:      GetDataTable Method
    '	Description:	Returns a strongly typed DataTable instance
    '					containing the db record(s) returned (if any).
    '	Parameters: 	[lngfldPalletID]. Type: Long.|
	'	Returns:		A new clsDtPallet object, filled with the db 
	'					record(s) returned (if any).
    '    *************************************************************************************
    Friend Shared Overloads Function GetDataTable(scConnection As SqlConnection, lngfldPalletID As Long) As clsDtPallet

        ' This looks up one pallet by id into a typed table, and the result can be empty but is
        ' not Nothing.
        Try

            Const sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"

            Using scCmd As New SqlCommand(sSql, scConnection)
                ' The timeout is in seconds, and a query running longer raises a SqlException that
                ' the handler below wraps.
                scCmd.CommandTimeout = 30
                ' AddWithValue with a Long sends the id as bigint.
                scCmd.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                Using daAdapter As New SqlDataAdapter(scCmd)
                    ' The result is created just before Fill, so a failure returns nothing and no
                    ' partly filled table.
                    GetDataTable = New clsDtPallet
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' while an open connection is left open. An unknown id leaves the table empty
                    ' rather than throwing.
                    daAdapter.Fill(GetDataTable)
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrowing keeps a thread abort from being wrapped into the ApplicationException
            ' below, and the runtime raises it again at the end of any handler anyway.
            Throw
        Catch ex As Exception
            ' Every other failure, including a timeout or a broken connection, is rethrown as
            ' ApplicationException with the original as InnerException. Callers catch one type and
            ' read the inner exception for the SQL detail.
            Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '  *************************************************************************************
    '  Procedure:      GetDataTableSort Method
    '  Create Date:	03/05/2012
    '  Desc:	Connects to the database, retrieves a single record from Pallet
    ' and places it into a strongly typed DataTable.
    '  Parameters:     @lngfldPalletID (Type: Long)
    '  *************************************************************************************
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, lngfldPalletID As Long) As clsDtPallet


        ' This is the same lookup by id as GetDataTable, with the validated sort clause appended
        ' after "ORDER BY ".
        Try
            Const sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID ORDER BY "

            ' ValidateOrderBy runs inside the Try, so its ArgumentException also reaches the
            ' caller as ApplicationException.
            Using scCmd As New SqlCommand(sSql & ValidateOrderBy(strOrderBy), scConnection)
                scCmd.CommandTimeout = 30

                scCmd.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetDataTableSort = New clsDtPallet
                    daAdapter.Fill(GetDataTableSort)
                End Using

            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    '    *************************************************************************************
	'    Procedure:      GetDataSet Method
    '	Description:	Returns a strongly typed DataSet instance
    '					containing the db record(s) returned (if any).
	'	Returns:		A new clsDsPallet object, filled with the db 
	'					record(s) returned (if any).
    '    *************************************************************************************
    Friend Shared Function GetDataSet(scConnection As SqlConnection) As clsDsPallet

        ' This reads the whole Pallet table with no filter or row limit, so the result grows with
        ' the table.
        Try

            Const sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            Using scCmd As New SqlCommand(sSql, scConnection)
                scCmd.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetDataSet = New clsDsPallet()
                    ' Rows go into the dataset table named "Pallet", and Fill adds a table by that
                    ' name if the dataset has none.
                    daAdapter.Fill(GetDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '    *************************************************************************************
	'    Procedure:      GetDataSetSort Method
    '	Description:	Returns a strongly typed DataSet instance,
    '					with sort order imposed on records,
    '					containing the db record(s) returned (if any).
	'	Returns:		A new clsDsPallet object, filled with the db 
	'					record(s) returned (if any).
    '    *************************************************************************************
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection) As clsDsPallet

        ' This reads the whole table, sorted by the validated clause, which follows the trailing
        ' "ORDER BY " in the text.
        Try

            Const sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] ORDER BY "

            Using scCmd As New SqlCommand(sSql & ValidateOrderBy(strOrderBy), scConnection)
                scCmd.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetSort = New clsDsPallet()
                    daAdapter.Fill(GetDataSetSort, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '    *************************************************************************************
    '    Procedure:      GetDataSet Method
    '      Description:	Connects to the database, retrieves 
    '					all records from Pallet and places them into a strongly typed 
    '					DataSet implementing a WHERE clause based on the
    '					Parameter Array argument.
    '     Parameters:     [aspParams]. Type: SqlParameter().|
    '     Returns:		A new clsDsPallet object, filled with the db record(s) returned (if any).
    '    *************************************************************************************
    Friend Shared Function GetDataSet(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPallet

        ' This is an exact-match lookup in which each parameter becomes one "=" condition on the
        ' column of the same name.
        Try

            Dim sWhere As String
            Dim aListParams As New List(Of String)
            Dim sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            ' With no parameters the loop adds nothing and no WHERE is written, so every Pallet
            ' row is returned.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The parameter name without its '@' becomes the column name, so
                ' "@fldPalletBatchNo" yields "[fldPalletBatchNo] = @fldPalletBatchNo". Each name
                ' must therefore match a Pallet column exactly, since only the leading '@' is
                ' checked. Trim strips '@' from both ends of the name.
                aListParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If aListParams.Count > 0 Then
                ' Conditions are joined with AND in argument order. Two parameters give " WHERE
                ' [fldPalletState] = @fldPalletState AND [BrandID] = @BrandID".
                sWhere = " WHERE " & Join(aListParams.ToArray, " AND ")
                sSql = sSql & sWhere
            End If

            Using scCmd As New SqlCommand(sSql, scConnection)
                scCmd.CommandTimeout = 30
                ' ADO.NET lets a SqlParameter belong to only one command's collection at a time.
                ' Callers should build new parameter objects for each call rather than reuse ones
                ' passed before.
                scCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetDataSet = New clsDsPallet()
                    daAdapter.Fill(GetDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '    *************************************************************************************
    '    Procedure:      GetDataSetSort Method
    '      Description:	Connects to the database, retrieves
    '					all records from Pallet and places them into a strongly typed
    '					DataSet implementing a WHERE clause based on the
    '					Parameter Array argument, with sort order imposed on records.
    '     Parameters:     [aspParams]. Type: SqlParameter().|
    '     Returns:		A new clsDsPallet object, filled with the db record(s) returned (if any).
    '    *************************************************************************************
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPallet

        ' This follows the same rules as the exact-match GetDataSet, with the validated sort added
        ' last.
        Try

            Dim sWhere As String
            Dim aListParams As New List(Of String)
            Dim sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                aListParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If aListParams.Count > 0 Then
                sWhere = " WHERE " & Join(aListParams.ToArray, " AND ")
                sSql = sSql & sWhere
            End If

            ' The sort is appended after the WHERE clause, as SQL requires, so these two steps
            ' cannot swap places.
            sSql = sSql & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCmd As New SqlCommand(sSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetSort = New clsDsPallet()
                    daAdapter.Fill(GetDataSetSort, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '    *************************************************************************************
	'    Procedure:      GetDataSetLike Method
    '	Description:	Returns a strongly typed DataSet instance,
    '					containing the db record(s) returned (if any).
    '					Available search parameters allow for multiple parameter names based on
    '					concatenating db field names to the Param Array object.
	'	Returns:		A new clsDsPallet object, filled with the db 
	'					record(s) returned (if any).
    '    *************************************************************************************
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPallet

        ' This matches the GetDataSet overload with parameters, except that string values are
        ' compared with LIKE.
        Try

            Dim sWhere As String
            Dim aListParams As New List(Of String)
            Dim sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The choice rests on the value's runtime type when this line runs, so the value
                ' must be set before the call. String values are compared with LIKE and carry
                ' their own wildcards, so "AB%" finds batch numbers starting with AB, and a string
                ' with no wildcard acts as an equality test. Every other value, including Nothing
                ' and DBNull, takes the "=" form, and under default ANSI_NULLS settings a null
                ' then matches no row.
                If TypeOf sp.Value Is String Then
                    aListParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aListParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If aListParams.Count > 0 Then
                sWhere = " WHERE " & Join(aListParams.ToArray, " AND ")
                sSql = sSql & sWhere
            End If

            Using scCmd As New SqlCommand(sSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetLike = New clsDsPallet
                    daAdapter.Fill(GetDataSetLike, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '    *************************************************************************************
    '    Procedure:      GetDataSetLikeSort Method
    '	Description:	Returns a strongly typed DataSet instance,
    '					containing the db record(s) returned (if any).
    '					Available search parameters allow for multiple parameter names based on
    '					concatenating db field names to the Param Array object.
    '	Returns:		A new clsDsPallet object, filled with the db
    '					record(s) returned (if any).
    '    *************************************************************************************
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPallet

        ' This is the LIKE search of GetDataSetLike, with the validated sort added after the WHERE
        ' clause.
        Try

            Dim sWhere As String
            Dim aListParams As New List(Of String)
            Dim sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    aListParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aListParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If aListParams.Count > 0 Then
                sWhere = " WHERE " & Join(aListParams.ToArray, " AND ")
                sSql = sSql & sWhere
            End If

            sSql = sSql & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCmd As New SqlCommand(sSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetLikeSort = New clsDsPallet
                    daAdapter.Fill(GetDataSetLikeSort, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '    *************************************************************************************
	'    Procedure:      GetDataSet Method
    '	Description:	Returns a strongly typed DataSet instance
    '					containing the requested db record(s) returned (if any).
	'	Parameters: 	[lngfldPalletID]. Type: Long.|
	'	Returns:		A new clsDsPallet object, filled with the db 
	'					record(s) returned (if any).
    '    *************************************************************************************
    Friend Shared Function GetDataSet(scConnection As SqlConnection, lngfldPalletID As Long) As clsDsPallet

        ' This lookup by id returns a dataset instead of a DataTable, and zero rows give an empty
        ' dataset.
        Try

            Const sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"

            Using scCmd As New SqlCommand(sSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetDataSet = New clsDsPallet
                    daAdapter.Fill(GetDataSet, "Pallet")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' This lookup by id fills a dataset, with the validated sort clause placed after "ORDER BY ".
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, lngfldPalletID As Long) As clsDsPallet

        Try

            Const sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID ORDER BY "

            Using scCmd As New SqlCommand(sSql & ValidateOrderBy(strOrderBy), scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetSort = New clsDsPallet
                    daAdapter.Fill(GetDataSetSort, "Pallet")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '    *************************************************************************************
	'    Procedure:      GetRecord Method
    '	Description:	Returns a strongly typed DataSet instance
    '					containing the requested db record(s) returned (if any).
	'	Parameters: 	[lngfldPalletID]. Type: Long.|
	'	Returns:		A new clsDsPallet object, filled with the db 
	'					record(s) returned (if any).
    '    *************************************************************************************
    Friend Shared Overloads Function GetRecord(scConnection As SqlConnection, lngfldPalletID As Long) As clsDsPallet

        ' This runs the same query with the same result type as GetDataSet by id, and zero rows
        ' return an empty dataset, not Nothing.
        Try

            Const sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"

            Using scCmd As New SqlCommand(sSql, scConnection)
                scCmd.CommandTimeout = 30

                scCmd.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetRecord = New clsDsPallet
                    daAdapter.Fill(GetRecord, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetRecord: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '    *************************************************************************************
    '    Procedure:      GetRecord Method
    '      Description:	Connects to the database, retrieves the 
    '					requested records from Pallet and places them into a strongly typed 
    '					DataSet implementing a WHERE clause based on the
    '					Parameter Array argument.
    '     Parameters:     [aspParams]. Type: SqlParameter().|
    '     Returns:		A new clsDsPallet object, filled with the db record(s) returned.
    '    *************************************************************************************
    Friend Shared Overloads Function GetRecord(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPallet

        ' This is an exact-match lookup by parameters under the same rules as the GetDataSet
        ' overload, so passing no parameters returns all rows.
        Try

            Dim sWhere As String
            Dim aListParams As New List(Of String)
            Dim sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                aListParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If aListParams.Count > 0 Then
                sWhere = " WHERE " & Join(aListParams.ToArray, " AND ")
                sSql = sSql & sWhere
            End If

            Using scCmd As New SqlCommand(sSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetRecord = New clsDsPallet()
                    daAdapter.Fill(GetRecord, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetRecord: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '    *************************************************************************************
	'    Procedure:      GetRecordLike Method
	'	Description:	Returns a strongly typed DataSet instance,
    '					containing the db record(s) returned (if any).
    '					Available search parameters allow for multiple parameter names based on
    '					concatenating db field names to the Param Array object.
	'	Parameters: 	[aspParams]. Type: SqlParameter().|
	'	Returns:		A new clsDsPallet object, filled with the db 
	'					record(s) returned (if any).
    '    *************************************************************************************
    Friend Shared Overloads Function GetRecordLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPallet

        ' This is a parameter lookup that uses LIKE for string values, under the same rules as
        ' GetDataSetLike.
        Try

            Dim sWhere As String
            Dim aListParams As New List(Of String)
            Dim sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    aListParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aListParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If aListParams.Count > 0 Then
                sWhere = " WHERE " & Join(aListParams.ToArray, " AND ")
                sSql = sSql & sWhere
            End If

            Using scCmd As New SqlCommand(sSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCmd)
                    GetRecordLike = New clsDsPallet
                    daAdapter.Fill(GetRecordLike, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetRecord: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try

    End Function

    '    *************************************************************************************
	'    Procedure:      GetDataRow Method
    '	Description:	Returns a strongly typed DataRow instance
    '					containing the db record returned (if any).
	'	Parameters:		
    '					scConnection Connection to the database.|
    '					stTransaction Transaction.|
	'	Returns:		A new clsDrPallet object, filled with the db 
	'					record returned (if any), otherwise Nothing.
    '    *************************************************************************************
    Friend Shared Overloads Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDrPallet

        ' This is preset to Nothing so that an empty result returns Nothing rather than a row.
        GetDataRow = Nothing
        Try
            ' There is no WHERE or ORDER BY, so every row is read and only the first is returned,
            ' and SQL Server does not guarantee which row comes first.
            Const sSql As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            ' The transaction must belong to scConnection. When that connection has a pending
            ' transaction, ADO.NET requires the command to carry it, and Nothing is accepted
            ' otherwise.
            Using scCmd As New SqlCommand(sSql, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCmd)
                    Using dt As New clsDtPallet
                        daAdapter.Fill(dt)
                        ' Zero rows leave the preset Nothing in place, and the caller must check
                        ' for it.
                        If dt.Rows.Count > 0 Then
                            GetDataRow = CType(dt.Rows(0), clsDrPallet)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataRow: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Function

    '    *************************************************************************************
    '    Procedure:      ValidateOrderBy Method
    '	Description:	Rejects sort clauses holding anything other than
    '					column names, brackets, commas, periods and sort keywords.
    '    *************************************************************************************
    Private Shared Function ValidateOrderBy(strOrderBy As String) As String

        ' Only a comma-separated list of column names, each optionally followed by ASC or DESC,
        ' passes, so "[fldPalletDateTime] DESC, fldPalletID" is accepted while any quote,
        ' semicolon, dash, parenthesis or further word throws. That error reaches the caller
        ' wrapped in ApplicationException.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ArgumentException("Invalid sort clause: " & strOrderBy)
        End If

        ' The clause is returned exactly as given, not quoted or rebuilt. A name that passes the
        ' pattern but is not a Pallet column still reaches the server and fails there. Nothing or
        ' an empty clause gives a term that leaves the rows unsorted.
        Return OrderByTerm(strOrderBy)

    End Function

#End Region

End Class
