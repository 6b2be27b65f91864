Option Strict On
Option Explicit On


Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

#Region "Table SpotlessProcessedOrders"
#Region "clsRalbetoDbSpotlessProcessedOrders"
Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region "Standard Get Methods"

    ' Columns that may be used in a sort expression
    Private Shared ReadOnly astrOrderByColumns() As String = { _
        "SpotlessID", "PayloadID", "OrderID", "BuyerOrderID", "SpotlessOrderID", _
        "From_SpotlessBranchID", "From_SupplierCustNo", "From_MincomAxis", _
        "To_SpotlessSAPSupplierID", "To_SpotlessSupplierID", "To_MincomAxis", _
        "Sender_SpotlessBranchID", "Sender_MincomAxisTPID", "Sender_UserAgent", "Created"}

    ' Accepts only a comma-separated list of table columns, each optionally followed by ASC or DESC
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Each comma-separated term is checked on its own. For "Created DESC, [OrderID]" the terms
        ' are "Created DESC" and " [OrderID]", and both pass. A trailing comma, as in "Created,",
        ' leaves an empty term with zero words, which fails. A Nothing expression fails at this
        ' Split, and the calling method's catch wraps that failure.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with RemoveEmptyEntries lets "OrderID   DESC" yield
            ' exactly two words. A newline is not a separator, so it stays inside a word and that
            ' word then fails the column check.
            Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A term is valid in form only as a column alone or as a column plus ASC or DESC in
            ' any letter case. Three words, such as "Created DESC NULLS", or a function call with
            ' spaces, are rejected here.
            Dim blnValid As Boolean = astrWords.Length = 1 OrElse _
                (astrWords.Length = 2 AndAlso _
                 (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                  String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If blnValid Then
                ' Brackets are stripped only for the lookup, so "[Created]" and "Created" both
                ' match the same entry.
                Dim strColumn As String = astrWords(0).Trim("["c, "]"c)
                ' The match is case-insensitive but otherwise exact, so a qualified name such as
                ' "dbo.Created" or an expression is rejected.
                blnValid = Array.Exists(astrOrderByColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            End If
            ' A single bad term rejects the whole expression. The message quotes the full text as
            ' the caller gave it.
            If Not blnValid Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The caller's text is returned unchanged rather than rebuilt, so the SQL gets it exactly
        ' as written, with its brackets and spacing, once every term has passed.
        Return strOrderBy
    End Function

    ' Typed dataset filled with table data
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        ' The Try also covers building the SQL. The parameter-name error thrown inside the loop is
        ' therefore caught below and wrapped a second time, inside the outer ApplicationException.
        Try
            Dim strSql As String
            Dim aFields As New List(Of String)
            ' The column list and its order match the typed dataset's table. The same list is
            ' repeated in every method of this class, so adding or renaming a column means
            ' changing each copy.
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            ' Each parameter becomes one equality condition whose column is its own name. For
            ' example, New SqlParameter("@OrderID", 5) yields "[OrderID] = @OrderID". A DBNull
            ' value gives "= NULL", which matches no rows under SQL Server's default ANSI_NULLS
            ' setting.
            For Each spParam In aspParams
                ' The leading '@' is required because the same name serves both as the placeholder
                ' in the SQL and, once trimmed, as the column name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so "@@OrderID" also becomes "OrderID". A name
                ' that is not a column of the table is not caught here. SQL Server rejects the
                ' query at Fill, and that error comes back wrapped.
                aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE is added, so the whole table is loaded.
            If aFields.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy all of them. Two
                ' parameters @OrderID and @PayloadID give "WHERE [OrderID] = @OrderID AND
                ' [PayloadID] = @PayloadID".
                strSql &= " WHERE " & Join(aFields.ToArray, " AND ")
            End If
            ' The command and adapter are disposed when the block ends, but the connection is not.
            ' It stays with the caller, who must dispose of it.
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Fifteen seconds is shorter than the SqlCommand default of 30, so a slow scan of
                ' a large table can time out here and be reported through the catch below.
                scmdGetData.CommandTimeout = 15
                ' The caller's parameter objects are attached as they are. The WHERE text built
                ' above depends on their ParameterName values staying as they were when the loop
                ' read them.
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    ' In VB the function name acts as the return variable. A new, empty typed
                    ' dataset is created for each call, so results never accumulate across calls.
                    GetDataSet = New clsRalbetoDsSpotlessProcessedOrders
                    ' Fill opens a closed connection and closes it again afterwards, but leaves an
                    ' already open connection open. The table name maps the result into the typed
                    ' table of that name, not into a generic "Table".
                    sdaGetData.Fill(GetDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so that an abort is not disguised as a
            ' data error by the general handler below.
            Throw
        Catch ex As Exception
            ' The message adds context, and the original exception stays available as
            ' InnerException for diagnosis.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ' Typed dataset filled with table data
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSql As String
            Dim aFields As New List(Of String)
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            ' The filter is built exactly as in GetDataSet, with one equality condition per
            ' parameter joined by AND.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aFields.Count > 0 Then
                strSql &= " WHERE " & Join(aFields.ToArray, " AND ")
            End If
            ' ORDER BY is appended only after the WHERE clause is complete, since SQL requires
            ' that order. An invalid expression throws here, before any command exists, and is
            ' wrapped by the catch below.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    GetDataSetSort = New clsRalbetoDsSpotlessProcessedOrders
                    sdaGetData.Fill(GetDataSetSort, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ' Typed dataset filled with table data
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSql As String
            Dim aFields As New List(Of String)
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The runtime type of Value chooses the operator, not SqlDbType. A String value
                ' uses LIKE, so the caller supplies the wildcards: "@BuyerOrderID" with "PO%"
                ' matches values that start with PO. A Guid, number or DBNull value keeps "=".
                If TypeOf spParam.Value Is String Then
                    ' A string without wildcards still behaves almost like equality. Underscore
                    ' and square brackets in the value, however, act as pattern characters.
                    aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aFields.Count > 0 Then
                strSql &= " WHERE " & Join(aFields.ToArray, " AND ")
            End If
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdGetData.CommandTimeout = 15
                ' The parameters are the same objects that decided LIKE or "=" above, so a value's
                ' type must not change between building and running the query.
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    GetDataSetLike = New clsRalbetoDsSpotlessProcessedOrders
                    sdaGetData.Fill(GetDataSetLike, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ' Typed dataset filled with table data
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSql As String
            Dim aFields As New List(Of String)
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice between LIKE and "=" works as in GetDataSetLike, with the sort check
                ' applied after the WHERE clause.
                If TypeOf spParam.Value Is String Then
                    aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aFields.Count > 0 Then
                strSql &= " WHERE " & Join(aFields.ToArray, " AND ")
            End If
            ' The sort is checked and appended last, so an invalid expression fails before the
            ' command is created, after the filter has been built.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    GetDataSetLikeSort = New clsRalbetoDsSpotlessProcessedOrders
                    sdaGetData.Fill(GetDataSetLikeSort, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ' Typed dataset filled with table data
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal guidSpotlessOrderID As System.Guid) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSql As String
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders] WHERE [SpotlessOrderID] = @SpotlessOrderID"
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdGetData.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Guid, which makes the value go to the
                ' server as a uniqueidentifier.
                scmdGetData.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    GetDataSet = New clsRalbetoDsSpotlessProcessedOrders
                    sdaGetData.Fill(GetDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ' Typed dataset filled with table data
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidSpotlessOrderID As System.Guid) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSql As String
            ' CheckOrderBy runs while this literal is being concatenated, inside the Try, so a bad
            ' sort expression fails before the command is created.
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders] WHERE [SpotlessOrderID] = @SpotlessOrderID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    GetDataSetSort = New clsRalbetoDsSpotlessProcessedOrders
                    sdaGetData.Fill(GetDataSetSort, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ' Typed dataset filled with a single record
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal guidSpotlessOrderID As System.Guid) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSql As String
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders] WHERE [SpotlessOrderID] = @SpotlessOrderID"
            ' The command runs without a transaction, so it cannot be used on a connection that
            ' has a local transaction pending.
            Using scmdGetRecord As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdGetRecord.CommandTimeout = 15
                scmdGetRecord.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
                Using sdaGetRecord As SqlDataAdapter = New SqlDataAdapter(scmdGetRecord)
                    GetRecord = New clsRalbetoDsSpotlessProcessedOrders
                    sdaGetRecord.Fill(GetRecord, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ' Typed dataset filled with a single record
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSql As String
            Dim aFields As New List(Of String)
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            ' Each parameter becomes an equality condition, as in GetDataSet. All rows that match
            ' are loaded, however many there are.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aFields.Count > 0 Then
                strSql &= " WHERE " & Join(aFields.ToArray, " AND ")
            End If
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    GetRecord = New clsRalbetoDsSpotlessProcessedOrders
                    sdaGetData.Fill(GetRecord, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ' Typed dataset filled with a single record
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strSql As String
            Dim aFields As New List(Of String)
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataSetLike, a String value uses LIKE and any other value uses "=". A
                ' pattern such as "%" therefore loads every row that is not NULL in that column.
                If TypeOf spParam.Value Is String Then
                    aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aFields.Count > 0 Then
                strSql &= " WHERE " & Join(aFields.ToArray, " AND ")
            End If
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    GetRecordLike = New clsRalbetoDsSpotlessProcessedOrders
                    sdaGetData.Fill(GetRecordLike, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataRow"

    ' Data reader class with a row of data
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrSpotlessProcessedOrders
        Try
            Dim strSql As String

            ' There is no WHERE or ORDER BY, so the row returned is simply the first one the
            ' server sends back. SQL does not guarantee which row that is.
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            ' The three-argument constructor enlists the command in the caller's transaction.
            ' SqlClient rejects a command run on a connection with a pending local transaction
            ' unless the command carries that transaction. The connection must already be open,
            ' and Fill then leaves it open.
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scmdGetData.CommandTimeout = 15
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    ' The result is filled into a typed data table on its own, without a dataset.
                    ' The cast below relies on this table creating its rows as
                    ' clsRalbetoDrSpotlessProcessedOrders.
                    Using dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        sdaGetData.Fill(dtSpotlessProcessedOrders)
                        ' When no row comes back, the return variable keeps its default of
                        ' Nothing, so callers must check for it. Any rows after the first are
                        ' ignored.
                        If dtSpotlessProcessedOrders.Rows.Count > 0 Then
                            GetDataRow = CType(dtSpotlessProcessedOrders.Rows(0), clsRalbetoDrSpotlessProcessedOrders)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function
    ' Data reader class with a row of data (to specify to get a specific row)
    ' (BY USING SQL PARAMETER ARRAY [aspParams]. Example: {New SqlParameter("@FieldName", 0)}
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrders
        Try
            Dim strSql As String
            Dim aFields As New List(Of String)
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            ' The filter is built as in GetDataSet. The query runs inside the caller's
            ' transaction, so it sees that transaction's uncommitted changes.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aFields.Count > 0 Then
                strSql &= " WHERE " & Join(aFields.ToArray, " AND ")
            End If
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    Using dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        sdaGetData.Fill(dtSpotlessProcessedOrders)
                        ' When several rows match, only the first is returned, and with no ORDER
                        ' BY the server decides which one that is. When none match, the result is
                        ' Nothing.
                        If dtSpotlessProcessedOrders.Rows.Count > 0 Then
                            GetDataRow = CType(dtSpotlessProcessedOrders.Rows(0), clsRalbetoDrSpotlessProcessedOrders)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function
    ' Data reader class with a row of data (to specify to get a specific row)
    ' (BY USING SQL PARAMETER ARRAY [aspParams]. Example: {New SqlParameter("@FieldName", 0)}
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrders
        Try
            Dim strSql As String
            Dim aFields As New List(Of String)
            strSql = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in the other Like methods, a String value uses LIKE and any other value uses
                ' "=". Broad patterns can match many rows, of which only one is returned.
                If TypeOf spParam.Value Is String Then
                    aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aFields.Count > 0 Then
                strSql &= " WHERE " & Join(aFields.ToArray, " AND ")
            End If
            Using scmdGetData As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaGetData As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                    Using dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        sdaGetData.Fill(dtSpotlessProcessedOrders)
                        ' When no row matches, GetDataRowLike stays Nothing. When several match,
                        ' the choice of row is left to the server.
                        If dtSpotlessProcessedOrders.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtSpotlessProcessedOrders.Rows(0), clsRalbetoDrSpotlessProcessedOrders)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures in this method carry the same message prefix as GetDataRow's.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
#End Region
#End Region
